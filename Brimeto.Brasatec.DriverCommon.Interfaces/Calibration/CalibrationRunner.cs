/*
 * Runs calibration steps either in sequence or one at a time, and passes every state change of the
 * running step to the handler given at construction. Each run calls Reset first, then subscribes
 * to the step's StateChanged event, runs the step and unsubscribes. A sequence stops at the first
 * step whose result is not Finished. Reset is called again when a run ends unfinished, and before
 * an exception is rethrown.
 */
using System.Collections.Generic;
using Brimeto.Brasatec.Interfaces.Calibration;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Calibration
{
    public partial class CalibrationRunner
    {
        private readonly ICalibrationStep[] _steps;
        private readonly OnCalibrationChangedDelegate _handler;

        public CalibrationRunner(OnCalibrationChangedDelegate handler, params ICalibrationStep[] steps)
        {
            _steps = steps;
            _handler = handler;
        }

        public IEnumerable<ICalibrationStep> Steps
        {
            get { return _steps; }
        }

        public CalibrationState RunSteps(ICalibrationParameter[] parameters)
        {
            Reset();
            var result = CalibrationState.Finished;

            try
            {
                foreach (var step in _steps)
                {
                    // Each step must be a CalibrationStep, because the event and Run are declared
                    // there; any other ICalibrationStep fails here with an InvalidCastException.
                    var calibrationStep = (CalibrationStep) step;
                    calibrationStep.StateChanged += StepOnChanged;
                    result = calibrationStep.Run(parameters);
                    calibrationStep.StateChanged -= StepOnChanged;

                    // For example, a step returning Cancelled ends the loop, so later steps never
                    // run and Cancelled is returned.
                    if (result != CalibrationState.Finished)
                        break;
                }
            }
            catch
            {
                Reset();
                throw;
            }

            if (result != CalibrationState.Finished)
                Reset();

            return result;
        }

        public CalibrationState RunSingleStep(CalibrationStep calibrationStep, ICalibrationParameter[] parameters)
        {
            Reset();
            CalibrationState result = CalibrationState.Finished;
            try
            {
                calibrationStep.StateChanged += StepOnChanged;
                result = calibrationStep.Run(parameters);
                calibrationStep.StateChanged -= StepOnChanged;
            }
            catch
            {
                Reset();
                throw;
            }
            
            if (result != CalibrationState.Finished)
                Reset();

            return result;
        }

        /// <summary>
        /// The sender is the step that raised the event; the event arguments are dropped, so the
        /// handler gets only the step, not the state or progress they carried.
        /// </summary>
        private void StepOnChanged(object sender, CalibrationStateChangedEventArgs e)
        {
            _handler((ICalibrationStep) sender);
        }

        public delegate void OnCalibrationChangedDelegate(ICalibrationStep step);
    }
}
