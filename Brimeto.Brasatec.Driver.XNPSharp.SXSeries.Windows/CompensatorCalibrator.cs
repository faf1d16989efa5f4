/*
 * Runs a one-step compensator (tilt) calibration for an instrument sensor. The constructor builds
 * a single automatic measurement step that asks the instrument to calibrate its tilt offset and
 * that can be cancelled by stopping tilt calibration, and gives that step to a CalibrationRunner.
 * RunCalibrationBlocking checks the connection, marks this calibration type as active on the
 * shared calibration base, rejects unsuitable target settings, runs the step and then resets the
 * active type. Parameter and requirement queries list nothing, and requests for a specific one
 * throw NotSupportedException.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.Calibration;
using Brimeto.Brasatec.Interfaces.Calibration;
using Brimeto.Brasatec.Interfaces.TotalStation.Calibration;
using Brimeto.Brasatec.Interfaces.TotalStation.Targets;

namespace DeviceMessages {
    internal class CompensatorCalibrator : CompensatorCalibration {
        private readonly InstrumentSensor sensor;
        private readonly BrasatecCalibrationBase calibrationBase;
        private readonly CalibrationRunner runner;

        public CompensatorCalibrator(InstrumentSensor sensor, BrasatecCalibrationBase calibrationBase) {
            this.sensor = sensor;
            this.calibrationBase = calibrationBase;
            var step = new CalibrationStepAutomatic(AutomaticAction.MeasurementTake, this.TakeMeasurement);
            step.SetCancelAction(this.sensor.Instrument.StopTiltCalibration);
            // Step1Calibrate must be assigned before the runner is built, because the runner's
            // step array is read from Step1Calibrate on the next line.
            base.Step1Calibrate = step;
            this.runner = new CalibrationRunner(this.OnCalibrationStepChanged, new ICalibrationStep[] {this.Step1Calibrate});
        }

        ///<summary>
        /// List all supported parameter types for the current instrument.
        ///</summary>
        public override IEnumerable<CalibrationParameterType> ListSupportedParameterTypes() {
            // Yields an empty sequence, which fits CreateParameter throwing for every type.
            yield break;
        }

        ///<summary>
        /// Lists all supported calibration types for the current instrument.
        ///</summary>
        public override IEnumerable<CalibrationRequirementType> ListSupportedCalibrationRequirementTypes() {
            yield break;
        }

        public override ICalibrationRequirement GetCalibrationRequirement(CalibrationRequirementType type) {
            throw new NotSupportedException("Calibration Requirement type is not supported");
        }

        public override ICalibrationRequirement GetCalibrationRequirement(CalibrationRequirementType type,
            IEnumerable<ICalibrationParameter> parameters) {
            // The parameters are ignored and the call goes to the one-argument overload, so this
            // always throws NotSupportedException as well.
            return this.GetCalibrationRequirement(type);
        }

        public override ICalibrationParameter CreateParameter(CalibrationParameterType type) {
            throw new NotSupportedException("Calibration parameter type is not supported");
        }

        ///<summary>
        /// Runs a specific calibration, blocking until that calibration is completed.
        ///</summary>
        ///<param name="parameters">A collection of parameters to be used by the calibration test</param>
        public override void RunCalibrationBlocking(IEnumerable<ICalibrationParameter> parameters) {
            sensor.CheckConnected();
            // This is set before the try block, so the finally block resets it to None on every
            // later exit, including target errors and cancellation; if CheckConnected throws, the
            // active type is never changed.
            calibrationBase.ActiveCalibrationType = base.Type;

            try {
                // An advanced prism target outside Standard working mode, or a direct reflex
                // target with the laser pointer on, raises an exception before any step runs.
                var target = sensor.GetInterfaceInternal<IBrasatecTargets>().GetTarget();
                var advancedTarget = target as IPrismAdvancedTarget;
                if (advancedTarget != null) {
                    if (advancedTarget.WorkingMode != WorkingMode.Standard) {
                        throw new WorkingModeException();
                    }
                }

                var directReflexTarget = target as IDirectReflexTarget;
                if (directReflexTarget != null) {
                    var reflexTarget = directReflexTarget;
                    if (reflexTarget.UseLaserPointer) {
                        throw new LaserPointerException();
                    }
                }

                // A null parameters collection makes ToArray throw; an Aborted result is turned
                // into the Brasatec OperationCanceledException rather than returning normally.
                if (runner.RunSteps(parameters.ToArray()) == CalibrationState.Aborted) {
                    throw new Brimeto.Brasatec.OperationCanceledException("Operation has been canceled.");
                }
            }
            finally {
                calibrationBase.ActiveCalibrationType = CalibrationType.None;
            }
        }

        public override void EndRunCalibration(IAsyncResult asyncResult) {
            AsyncHelper.EndMethod(asyncResult);
        }

        public override IEnumerable<ICalibrationStep> Steps {
            get { return runner.Steps; }
        }

        private void TakeMeasurement(IEnumerable<ICalibrationParameter> p) {
            // The parameters passed to the step are not used.
            sensor.Instrument.CalibrateTiltOffset();
        }
    }
}
