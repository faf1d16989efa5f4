/*
 * Calibration step whose work is a delegate supplied by the caller, with no preparation step; Run
 * still waits for Confirm or Cancel before the delegate is called.
 */
using System.Collections.Generic;
using Brimeto.Brasatec.Interfaces.Calibration;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Calibration
{
    public class CalibrationStepAutomatic : CalibrationStep, ICalibrationStepAutomatic
    {
        private readonly System.Action<System.Collections.Generic.IEnumerable<Brimeto.Brasatec.Interfaces.Calibration.ICalibrationParameter>> _action;

        private AutomaticAction _automaticAction;

        public CalibrationStepAutomatic(AutomaticAction automaticAction, System.Action<System.Collections.Generic.IEnumerable<Brimeto.Brasatec.Interfaces.Calibration.ICalibrationParameter>> action) : base(Brimeto.Brasatec.Interfaces.Calibration.CalibrationStepType.Automatic)
        {
            AutomaticAction = automaticAction;
            _action = action;
        }

        /// <summary>
        /// Stored only for callers to read; it is not used when the step runs.
        /// </summary>
        public AutomaticAction AutomaticAction
        {
            get { return _automaticAction; }
            private set { _automaticAction = value; }
        }

        protected override void RunAction(IEnumerable<ICalibrationParameter> parameters)
        {
            // Receives the array that Run built; exceptions from the delegate pass back to Run,
            // which sets the state and rethrows.
            _action(parameters);
        }

        protected override void Prepare(IEnumerable<ICalibrationParameter> parameters)
        {
        }
    }
}
