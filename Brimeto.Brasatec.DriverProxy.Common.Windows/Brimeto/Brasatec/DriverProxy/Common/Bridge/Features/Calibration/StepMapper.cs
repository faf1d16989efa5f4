/*
 * Turns a native calibration step proxy into the wrapper for its step type, passing along the
 * sensor the mapper was built with.
 */
using System;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.Interfaces.Calibration;

namespace Brimeto.Brasatec.DriverProxy.Common.Bridge.Features.Calibration
{
    public class StepMapper
    {
        protected readonly ProxySensor ProxySensor;

        public StepMapper(ProxySensor proxySensor)
        {
            ProxySensor = proxySensor;
        }

        /// <summary>
        /// This is virtual, so a derived mapper can override how steps are mapped.
        /// </summary>
        public virtual ICalibrationStep MapStep(ICalibrationStepProxy step)
        {
            switch (step.getType())
            {
                case CalibrationStepTypeProxy.CST_Manual:
                    return new CalibrationStepManual(ProxySensor, step);
                case CalibrationStepTypeProxy.CST_Automatic:
                    return new CalibrationStepAutomatic(ProxySensor, step);
                case CalibrationStepTypeProxy.CST_Result:
                    return new CalibrationStepResult(ProxySensor, step);
                default:
                    // Any step type other than manual, automatic or result throws here. One such
                    // step makes the adapters' Steps read fail.
                    throw new ArgumentOutOfRangeException();
            }
        }
    }
}
