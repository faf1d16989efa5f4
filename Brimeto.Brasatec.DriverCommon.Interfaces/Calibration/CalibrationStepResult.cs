/*
 * A calibration step that produces results instead of performing an action. Prepare calls the
 * supplied function with the step's parameters and stores the results as a list. The lookup
 * methods then search that list by CalibrationResultType and return the first match. Until Prepare
 * has run, the list is empty, so the lookups return false or null.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec.Interfaces.Calibration;


namespace Brimeto.Brasatec.DriverCommon.Interfaces.Calibration
{

    public class CalibrationStepResult : CalibrationStep, ICalibrationStepResult
    {
        private readonly Func<IEnumerable<ICalibrationParameter>, IEnumerable<ICalibrationResult>> getResultsAction;
        /// <summary>
        /// Starts empty, so queries made before Prepare return false or null instead of throwing.
        /// </summary>
        private IEnumerable<ICalibrationResult> calibrationResults = new List<ICalibrationResult>();

        public CalibrationStepResult(Func<IEnumerable<ICalibrationParameter>, IEnumerable<ICalibrationResult>> getResultsAction)
            : base(CalibrationStepType.Calibration)
        {
            this.getResultsAction = getResultsAction;
        }

        /// <summary>
        /// ToList evaluates the function's sequence once, so repeated lookups don't re-run a lazy
        /// query.
        /// </summary>
        protected override void Prepare(IEnumerable<ICalibrationParameter> parameters)
        {
            //execute getResultsAction and get results
            calibrationResults = getResultsAction(parameters).ToList();
        }

        public bool HasCalibrationResult(CalibrationResultType type)
        {
            return calibrationResults.Any(r => r.CalibrationResultType == type);
        }

        public TCalibrationResult GetCalibrationResult<TCalibrationResult>(CalibrationResultType<TCalibrationResult> type) where TCalibrationResult : class, ICalibrationResult
        {
            // Casts the first match to the requested type, or returns null when nothing matches,
            // which the class constraint permits.
            return (TCalibrationResult)calibrationResults.FirstOrDefault(r => r.CalibrationResultType == type);
        }

        public ICalibrationResult GetCalibrationResult(CalibrationResultType type)
        {
            return calibrationResults.FirstOrDefault(r => r.CalibrationResultType == type);
        }

        /// <summary>
        /// Left empty because this step does its work in Prepare.
        /// </summary>
        protected override void RunAction(IEnumerable<ICalibrationParameter> parameters) { }
    }
}
