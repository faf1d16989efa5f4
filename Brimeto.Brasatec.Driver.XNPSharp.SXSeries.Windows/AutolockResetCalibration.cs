/*
 * Runs a single automatic calibration step that clears the instrument's target offset. The shared
 * calibration base is marked with this calibration's type for the duration of the run. The
 * constructor wires that step into a runner that reports step changes through
 * OnCalibrationStepChanged. RunCalibrationBlocking checks the connection, sets the active type,
 * runs the steps, and resets the active type to None in a finally block. No parameter or
 * requirement types are offered, so those lookups throw NotSupportedException.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.Calibration;
using Brimeto.Brasatec.Interfaces.Calibration;
using Brimeto.Brasatec.Interfaces.TotalStation.Calibration;

namespace DeviceMessages
{
    internal class AutolockResetCalibration : AutolockCalibrationReset
    {
        readonly InstrumentSensor _sensor;
        private readonly CalibrationRunner _calibrationRunner;
        private readonly BrasatecCalibrationBase _calibrationBase;

        public AutolockResetCalibration(InstrumentSensor sensor, BrasatecCalibrationBase calibrationBase)
        {
            _sensor = sensor;
            _calibrationBase = calibrationBase;

            Step1ResetCalibration = new CalibrationStepAutomatic(AutomaticAction.Calibration, SetCalibrationParametersInstrument);

            _calibrationRunner = new CalibrationRunner(OnCalibrationStepChanged, Step1ResetCalibration);
        }

        /// <summary>
        /// Acts as the step's action and clears the target offset whatever parameters are passed.
        /// </summary>
        private void SetCalibrationParametersInstrument(IEnumerable<ICalibrationParameter> calibrationParameters)
        {
            _sensor.Instrument.ClearTargetOffset();
        }

        public override IEnumerable<CalibrationParameterType> ListSupportedParameterTypes()
        {
            yield break;
        }

        public override IEnumerable<CalibrationRequirementType> ListSupportedCalibrationRequirementTypes()
        {
             yield break;
        }

        public override ICalibrationRequirement GetCalibrationRequirement(CalibrationRequirementType type)
        {
            throw new NotSupportedException("Calibration requirement type is not supported");
        }

        public override ICalibrationRequirement GetCalibrationRequirement(CalibrationRequirementType type, IEnumerable<ICalibrationParameter> parameters)
        {
            // The parameters play no part, so this gives the same result as the one-argument
            // overload, which throws.
            return GetCalibrationRequirement(type);
        }

        public override ICalibrationParameter CreateParameter(CalibrationParameterType type)
        {
            throw new NotSupportedException("Calibration parameter type is not supported");
        }

        public override void RunCalibrationBlocking(IEnumerable<ICalibrationParameter> parameters)
        {
            _sensor.CheckConnected();

            // The type is set before the try block, so the finally block restores None whether the
            // steps finish, throw or are canceled.
            _calibrationBase.ActiveCalibrationType = Type;

            try
            {
                var calibrationState = _calibrationRunner.RunSteps(parameters.ToArray());

                // The runner reports cancellation as a returned state, so it is turned into an
                // exception here for the caller.
                if (calibrationState == CalibrationState.Canceled)
                {
                    throw new Brimeto.Brasatec.OperationCanceledException("Operation has been canceled.");
                }
            }
            finally
            {
                _calibrationBase.ActiveCalibrationType = CalibrationType.None;
            }
        }

        public override void EndRunCalibration(IAsyncResult asyncResult)
        {
            AsyncHelper.EndMethod(asyncResult);
        }

        public override IEnumerable<ICalibrationStep> Steps
        {
            get { return _calibrationRunner.Steps; }
        }
    }
}
