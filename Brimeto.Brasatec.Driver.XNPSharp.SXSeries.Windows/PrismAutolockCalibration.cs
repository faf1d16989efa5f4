/*
 * Runs a three-step automatic autolock calibration for a prism target and applies the measured
 * collimation error as the instrument's target offset. RunCalibrationBlocking checks the
 * connection and that the current target is a prism in Autolock working mode. It then hands the
 * parameters to a CalibrationRunner, which runs the aim step, the calibration step and the result
 * step in that order. The calibration step reads the instrument info into a shared field, and the
 * result step and the final offset both read that field, so they depend on the calibration step
 * having run first. ActiveCalibrationType on the shared calibration base is set only while a run
 * is in progress.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.Calibration;
using Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Calibration;
using Brimeto.Brasatec.Interfaces.TotalStation.Calibration;
using Brimeto.Brasatec.Interfaces.TotalStation.Targets;

namespace DeviceMessages
{
    internal class PrismAutolockCalibration : AutolockCalibrationAutomatic
    {
        private readonly InstrumentSensor instrumentSensor;
        private readonly BrasatecCalibrationBase brasatecCalibrationBase;
        private readonly CalibrationRunner calibrationRunner;
        /// <summary>
        /// Written by CalibrationCore and read later by ReadCalibrationResult and
        /// RunCalibrationBlocking, so it holds the last calibration's data and is null until step
        /// two has run once.
        /// </summary>
        private TrackerCollimationErrorCalcCompleteEvent collimationEvent;
        
        public PrismAutolockCalibration(InstrumentSensor sensor, BrasatecCalibrationBase calibrationBase)
        {
            instrumentSensor = sensor;
            Step1AimToTarget = new CalibrationStepAutomatic(Brimeto.Brasatec.Interfaces.Calibration.AutomaticAction.AimAndMeasure, o => { });
            Step2AutolockCalibration = new CalibrationStepAutomatic(Brimeto.Brasatec.Interfaces.Calibration.AutomaticAction.ExecuteCalibration, CalibrationCore);
            Step3Results = new CalibrationStepResult(ReadCalibrationResult);

            // The cancel action is set through the concrete CalibrationStep type, so cancelling
            // step two calls ClearAlignment on the instrument.
            var calibrationStep2 = (CalibrationStep)Step2AutolockCalibration;
            calibrationStep2.SetCancelAction(sensor.Instrument.ClearAlignment);
            brasatecCalibrationBase = calibrationBase;
            // The runner gets the steps in this order, and that order is what ensures
            // collimationEvent is filled before Step3Results reads it.
            calibrationRunner = new CalibrationRunner(OnCalibrationStepChanged, Step1AimToTarget, Step2AutolockCalibration, Step3Results);
        }

        private void CalibrationCore(IEnumerable<Brimeto.Brasatec.Interfaces.Calibration.ICalibrationParameter> calibrationParameters)
        {
            // When true, warnings are ignored and the position check below is skipped; it stays
            // false if no IgnoreWarning parameter is passed, and only the first such parameter is
            // used.
            bool flag = false;
            var icalibrationParameterIgnoreWarning = calibrationParameters.OfType<Brimeto.Brasatec.Interfaces.Calibration.ICalibrationParameterIgnoreWarning>().FirstOrDefault<Brimeto.Brasatec.Interfaces.Calibration.ICalibrationParameterIgnoreWarning>();
            if (icalibrationParameterIgnoreWarning != null)
            {
                flag = icalibrationParameterIgnoreWarning.Ignore;
            }
            this.collimationEvent = instrumentSensor.Instrument.GetInstrumentInfo();
            bool canIgnore;
            // Ok, Warning and LowSignal let the method go on, while every other status throws;
            // canIgnore is true only for Warning and LowSignal and is passed to the position
            // exception.
            switch (this.collimationEvent.Status)
            {
                case ObservationStatus.Ok:
                    canIgnore = false;
                    break;
                case ObservationStatus.Warning:
                    canIgnore = true;
                    break;
                case ObservationStatus.NoTarget:
                    throw new Brimeto.Brasatec.Interfaces.TotalStation.Targets.NoTargetException("No Target");
                case ObservationStatus.TargetLost:
                    throw new Brimeto.Brasatec.Interfaces.TotalStation.Targets.TargetLostException("Target lost");
                case ObservationStatus.LowSignal:
                    canIgnore = true;
                    break;
                case ObservationStatus.NoDistance:
                    throw new Brimeto.Brasatec.Interfaces.TotalStation.Targets.NoTargetException("No distance could be retrieved");
                default:
                    throw new Brimeto.Brasatec.Interfaces.Calibration.CalibrationException("Unknown measure state during calibration");
            }
            // The check fails if either the vertical angle or the slope distance is flagged as not
            // OK. The raw slope distance is divided by 100000.0 for the exception, so a raw value
            // of 250000 is reported as 2.5.
            if (!flag && (!(bool) this.collimationEvent.VerticalAngleOk || !(bool) this.collimationEvent.SlopeDistanceOk))
                throw new Brimeto.Brasatec.Interfaces.Calibration.InvalidCalibrationPositionException((double) this.collimationEvent.VerticalAngle, (uint) this.collimationEvent.SlopeDistance / 100000.0, !(bool) this.collimationEvent.VerticalAngleOk, !(bool) this.collimationEvent.SlopeDistanceOk, false, false, canIgnore);
        }

        private IEnumerable<Brimeto.Brasatec.Interfaces.Calibration.ICalibrationResult> ReadCalibrationResult(
            IEnumerable<Brimeto.Brasatec.Interfaces.Calibration.ICalibrationParameter> parameters)
        {
            // Uses collimationEvent from step two, so calling this before CalibrationCore has run
            // would dereference null.
            yield return new CalibrationResultCollimationError((double) collimationEvent.Error.HorizontalAngle, (double) collimationEvent.Error.VerticalAngle);
        }

        public override IEnumerable<Brimeto.Brasatec.Interfaces.Calibration.CalibrationParameterType>
            ListSupportedParameterTypes()
        {
            yield return Brimeto.Brasatec.Interfaces.Calibration.CalibrationParameterType.IgnoreWarning;
        }

        public override IEnumerable<Brimeto.Brasatec.Interfaces.Calibration.CalibrationRequirementType>
            ListSupportedCalibrationRequirementTypes()
        {
            // Returns no requirement types, which matches GetCalibrationRequirement throwing for
            // every type.
            yield break;
        }

        public override Brimeto.Brasatec.Interfaces.Calibration.ICalibrationRequirement GetCalibrationRequirement(Brimeto.Brasatec.Interfaces.Calibration.CalibrationRequirementType type)
        {
            throw new NotSupportedException("Calibration requirement type is not supported");
        }

        public override Brimeto.Brasatec.Interfaces.Calibration.ICalibrationRequirement GetCalibrationRequirement(Brimeto.Brasatec.Interfaces.Calibration.CalibrationRequirementType type, IEnumerable<Brimeto.Brasatec.Interfaces.Calibration.ICalibrationParameter> parameters)
        {
            // The parameters are ignored, so this overload throws NotSupportedException just as
            // the single-argument one does.
            return GetCalibrationRequirement(type);
        }

        public override Brimeto.Brasatec.Interfaces.Calibration.ICalibrationParameter CreateParameter(Brimeto.Brasatec.Interfaces.Calibration.CalibrationParameterType type)
        {
            if (!IsSupported(type))
            {
                throw new ArgumentException("Parameter type is not supported.", nameof(type));
            }
            // IgnoreWarning is the only type created here; it starts with Ignore set to false, so
            // warnings block the run unless the caller changes it.
            if (type == Brimeto.Brasatec.Interfaces.Calibration.CalibrationParameterType.IgnoreWarning)
            {
                return new CalibrationParameterIgnoreWarning(false);
            }
            throw new NotSupportedException("Calibration parameter type is not supported");
        }

        public override void RunCalibrationBlocking(IEnumerable<Brimeto.Brasatec.Interfaces.Calibration.ICalibrationParameter> parameters)
        {
            instrumentSensor.CheckConnected();
            // The active type is marked before any check that can throw, and the finally block
            // resets it to None on success, cancellation or error alike.
            brasatecCalibrationBase.ActiveCalibrationType = Type; 
            try
            {
                // Only a prism target in Autolock mode gets past this switch; a prism in another
                // mode throws WorkingModeException, and any other target type throws
                // TargetNotSupportedException.
                switch (instrumentSensor.GetInterfaceInternal<IBrasatecTargets>().GetTarget())
                {
                    case IPrismAdvancedTarget prismTarget:
                    {
                        if (prismTarget.WorkingMode != WorkingMode.Autolock)
                        {
                            throw new WorkingModeException();
                        }
                        break;
                    }
                    default:
                        throw new TargetNotSupportedException("Autolock calibration is only allowed in prism Autolock mode.");
                }

                // The parameters are copied to an array before the steps run, so the sequence is
                // enumerated only once.
                var calibrationState = calibrationRunner.RunSteps(parameters.ToArray());
                // A Checked state applies the horizontal and vertical collimation error as the
                // target offset, and a Cancelled state throws. Any other state returns without
                // changing the instrument.
                switch (calibrationState)
                {
                    case Brimeto.Brasatec.Interfaces.Calibration.CalibrationState.Cancelled:
                        throw new Brimeto.Brasatec.OperationCanceledException("Operation has been canceled.");
                    case Brimeto.Brasatec.Interfaces.Calibration.CalibrationState.Checked: 
                        instrumentSensor.Instrument.SetTargetOffset(new AnglePair(collimationEvent.Error.HorizontalAngle, collimationEvent.Error.VerticalAngle));
                        break;
                }
            }
            finally
            {
                brasatecCalibrationBase.ActiveCalibrationType = Brimeto.Brasatec.Interfaces.Calibration.CalibrationType.None;
            }
        }

        public override void EndRunCalibration(IAsyncResult asyncResult)
        {
            AsyncHelper.EndMethod(asyncResult);
        }

        public override IEnumerable<Brimeto.Brasatec.Interfaces.Calibration.ICalibrationStep> Steps => calibrationRunner.Steps;
    }
}
