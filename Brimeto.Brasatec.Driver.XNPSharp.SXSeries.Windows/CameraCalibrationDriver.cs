/*
 * Runs a camera collimation calibration for an instrument sensor as seven steps driven by a
 * CalibrationRunner: aim, measure on face 1, change face, aim, measure on face 2, compute the
 * result, apply it. The two measure steps write angles and slope distances into fields, and the
 * result and apply steps read those fields later, so the steps must run in this order. Before the
 * fields are used, validation requires a camera-information parameter, face distances within 5% of
 * each other, and vertical angles on opposite faces. RunCalibrationBlocking marks this calibration
 * as active on the shared calibration base while it runs and clears that mark in a finally block.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.Calibration;
using Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Calibration;
using Brimeto.Brasatec.DriverCommon.Interfaces.Vision.Calibration;
using Brimeto.Brasatec.Interfaces.Calibration;
using Brimeto.Brasatec.Interfaces.TotalStation.Observations;
using Brimeto.Brasatec.Interfaces.TotalStation.Targets;
using Brimeto.Brasatec.Interfaces.Vision.Camera;
using Brimeto.Brasatec.Interfaces.Vision.Calibration;

namespace DeviceMessages
{
    class CameraCalibrationDriver : CameraCalibration
    {
        private readonly InstrumentSensor _sensor;
        private readonly BrasatecCalibrationBase _calibrationBase;
        private readonly CalibrationRunner _calibrationRunner;
        /// <summary>
        /// Face readings shared between the measure steps and ValidateCalibration, which may swap
        /// _ss1 and _ss2 but never the two distances.
        /// </summary>
        private SphericalAngles _ss1;
        private SphericalAngles _ss2;
        private double _distance1;
        private double _distance2;
        /// <summary>
        /// Set by ValidateCalibration from the caller's parameters and then passed to the
        /// instrument's offset and correction calls.
        /// </summary>
        private CameraInformation _cameraInformation;

        public CameraCalibrationDriver(InstrumentSensor sensor, BrasatecCalibrationBase calibrationBase)
        {
            _sensor = sensor;
            _calibrationBase = calibrationBase;

            // Manual aim steps get no callback. Automatic steps bind to the private methods below,
            // and both measure steps use StopMeasurement as their cancel action.
            CalibrationStepManual aimToTarget1 = new CalibrationStepManual(ManualAction.AimToTarget);
            CalibrationStepAutomatic measureOnFace1 = new CalibrationStepAutomatic(AutomaticAction.Measure, StepMeasureOnFace1);
            CalibrationStepAutomatic changeFace = new CalibrationStepAutomatic(AutomaticAction.ChangeFace, StepChangeFace);
            CalibrationStepManual aimToTarget2 = new CalibrationStepManual(ManualAction.AimToTarget);
            CalibrationStepAutomatic measureOnFace2 = new CalibrationStepAutomatic(AutomaticAction.Measure, StepMeasureOnFace2);
            measureOnFace1.SetCancelAction(_sensor.Instrument.StopMeasurement);
            measureOnFace2.SetCancelAction(_sensor.Instrument.StopMeasurement);

            Step1AimToTarget = aimToTarget1;
            Step2MeasureOnFace1 = measureOnFace1;
            Step3ChangeFace = changeFace;
            Step4AimToTarget = aimToTarget2;
            Step5MeasureOnFace2 = measureOnFace2;
            Step6Result = new CalibrationStepResult(GetCalibrationResultsImpl);
            Step7ApplyResults = new CalibrationStepAutomatic(AutomaticAction.ApplyResult, ApplyResults);

            // The step order given here is the run order and is what Steps exposes; the result and
            // apply steps depend on the measure steps having filled the fields first.
            _calibrationRunner = new CalibrationRunner(OnCalibrationStepChanged, Step1AimToTarget, Step2MeasureOnFace1, Step3ChangeFace, Step4AimToTarget, Step5MeasureOnFace2, Step6Result, Step7ApplyResults);
        }

        /// <summary>
        /// The out arguments are fields passed by reference. A failed measurement therefore leaves
        /// them reset, for example with angles set but distance 0, and a zero face-2 distance is
        /// later rejected by validation.
        /// </summary>
        private void Measure(out SphericalAngles sphericalAngles, out double distance)
        {
            sphericalAngles = SphericalAngles.Empty;
            distance = 0d;

            // One observation must contain both angles and a distance; if either is missing,
            // InvalidMeasurementException is thrown.
            IObservationContainer measurement = _sensor.Instrument.MeasureObservations(true, 0d, 0d);
            if (measurement.HasObservation<IAngleObservation>())
            {
                IAngleObservation angles = measurement.GetObservation<IAngleObservation>();
                sphericalAngles = angles.Angles;
            }
            else
            {
                throw new InvalidMeasurementException(measurement, false, false, false, false);
            }

            if (measurement.HasObservation<IDistanceObservation>())
            {
                IDistanceObservation distanceObservation = measurement.GetObservation<IDistanceObservation>();
                distance = distanceObservation.SlopeDistance;
            }
            else
            {
                throw new InvalidMeasurementException(measurement, false, false, false, false);
            }
        }

        /// <summary>
        /// Because this is an iterator, validation and ReadCameraOffsets run only when the caller
        /// enumerates the result, not when the method is called.
        /// </summary>
        private IEnumerable<ICalibrationResult> GetCalibrationResultsImpl(IEnumerable<ICalibrationParameter> calibrationParameters)
        {
            ValidateCalibration(calibrationParameters);

            Point2D collimationError;
            _sensor.Instrument.ReadCameraOffsets(_cameraInformation, _ss1.HorizontalAngle, _ss1.VerticalAngle, _ss2.HorizontalAngle, _ss2.VerticalAngle, out collimationError);

            yield return new CalibrationResultCollimationError(collimationError.X, collimationError.Y);
        }

        private void ValidateCalibration(IEnumerable<ICalibrationParameter> calibrationParameters)
        {
            // Only the first camera-information parameter is used; any others are ignored.
            CalibrationParameterCameraInformation calibParam = calibrationParameters.OfType<CalibrationParameterCameraInformation>().FirstOrDefault();
            if (calibParam == null)
            {
                throw new ArgumentNullException("CameraInformation");
            }

            _cameraInformation = calibParam.CameraInformation;

            // Rejects a zero or negative face-2 distance before it is used as a divisor.
            if (_distance2 < double.Epsilon)
            {
                throw new ArgumentNullException("Distance measurement on Face 2 is invalid.");
            }

            // Example: 100 and 104 give 1 - 0.9615 = 0.0385, which passes; 100 and 94 give about
            // -0.0638, whose magnitude exceeds 0.05 and fails.
            double ratio = 1 - (_distance1 / _distance2);

            if (Math.Abs(ratio) > 0.05)
            {
                throw new CalibrationException("Distance on Face 1 and Face 2 differs too much! Maximum is 5%");
            }

            // Puts the smaller vertical angle in _ss1 regardless of which face was measured first;
            // for example, 4.0 then 2.1 rad are swapped.
            if (_ss1.VerticalAngle > _ss2.VerticalAngle)
            {
                SphericalAngles temp = _ss1;
                _ss1 = _ss2;
                _ss2 = temp;
            }

            // Requires _ss1 in [0, π] and _ss2 in [π, 2π]. The negated comparisons also reject
            // NaN, because every comparison with NaN is false.
            if (!(_ss1.VerticalAngle >= 0) || !(_ss1.VerticalAngle <= Math.PI) ||
                !(_ss2.VerticalAngle >= Math.PI) || !(_ss2.VerticalAngle <= (2.0 * Math.PI)))
            {
                throw new CalibrationException("Measurements were not taken on both Face 1 and Face 2.");
            }
        }

        private void ApplyResults(IEnumerable<ICalibrationParameter> calibrationParameters)
        {
            // Validating again is harmless: the angles are already ordered, so the swap does not
            // repeat.
            ValidateCalibration(calibrationParameters);
            _sensor.Instrument.AddCollimationCorrection(_cameraInformation, _ss1.HorizontalAngle, _ss1.VerticalAngle, _ss2.HorizontalAngle, _ss2.VerticalAngle);
        }

        public override IEnumerable<CalibrationParameterType> ListSupportedParameterTypes()
        {
            // Camera information is the only parameter type offered.
            yield return CalibrationParameterTypeVision.CameraInformation;
        }

        public override IEnumerable<CalibrationRequirementType> ListSupportedCalibrationRequirementTypes()
        {
            // No requirement types are supported, matching the GetCalibrationRequirement
            // overloads, which throw.
            yield break;
        }

        public override ICalibrationRequirement GetCalibrationRequirement(CalibrationRequirementType type)
        {
            throw new NotSupportedException("Calibration Requirement type is not supported");
        }

        public override ICalibrationRequirement GetCalibrationRequirement(CalibrationRequirementType type, IEnumerable<ICalibrationParameter> parameters)
        {
            // The parameters are ignored, so this overload throws NotSupportedException too.
            return GetCalibrationRequirement(type);
        }

        public override ICalibrationParameter CreateParameter(CalibrationParameterType type)
        {
            if (!IsSupported(type))
            {
                throw new ArgumentException("Parameter Type is not supported.", "type");
            }

            if (type == CalibrationParameterTypeVision.CameraInformation)
            {
                // Defaults to HighContrastMedium and lists three selectable camera types.
                return new CalibrationParameterCameraInformation(CameraInformation.HighContrastMedium,
                    new List<CameraInformation> { CameraInformation.HighContrastMedium, CameraInformation.Monochrome, CameraInformation.Color });
            }

            throw new NotSupportedException("Calibration parameter type is not supported");
        }

        public override void RunCalibrationBlocking(IEnumerable<ICalibrationParameter> parameters)
        {
            // Connection is checked before ActiveCalibrationType is set, so a disconnected sensor
            // leaves the base unchanged.
            _sensor.CheckConnected();

            _calibrationBase.ActiveCalibrationType = Type;

            try
            {
                // A prism target in 1 mm working mode is refused before any step runs; because
                // this is inside the try, the active type is still reset.
                IPrismAdvancedTarget target = _sensor.GetInterfaceInternal<IBrasatecTargets>().GetTarget() as IPrismAdvancedTarget;
                if (target != null && target.WorkingMode == WorkingMode.OneMM)
                {
                    throw new WorkingModeException();
                }

                // The parameters are materialised once for all steps, and a cancelled run surfaces
                // as the library's OperationCanceledException.
                if (_calibrationRunner.RunSteps(parameters.ToArray()) == CalibrationState.Cancelled)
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
            // Completes an asynchronous run through AsyncHelper, which rethrows any failure from
            // that run.
            AsyncHelper.EndMethod(asyncResult);
        }

        public override IEnumerable<ICalibrationStep> Steps
        {
            get
            {
                return _calibrationRunner.Steps;
            }
        }

        private void StepMeasureOnFace1(IEnumerable<ICalibrationParameter> p)
        {
            // Fills the face-1 angles and distance directly through the out fields.
            Measure(out _ss1, out _distance1);
        }

        private void StepChangeFace(IEnumerable<ICalibrationParameter> p)
        {
            // Only waits for the instrument to finish; no face-change command is issued here.
            _sensor.Instrument.WaitForCompletion();
        }

        private void StepMeasureOnFace2(IEnumerable<ICalibrationParameter> p)
        {
            // Fills the face-2 readings that ValidateCalibration compares with the face-1
            // readings.
            Measure(out _ss2, out _distance2);
        }
    }
}
