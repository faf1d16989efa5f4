/*
 * Runs an automatic focus offset calibration on an instrument in seven steps: a manual focus
 * adjustment, an offset reading on face 1, a face change, a second manual focus adjustment, an
 * offset reading on face 2, a result, and a write of both offsets to the instrument. The
 * constructor binds each step to a private callback and gives the ordered steps to a
 * CalibrationRunner, which RunCalibrationBlocking drives. The two offsets are shared through
 * fields, so the measurement steps must run before the result and write steps that read them. No
 * calibration parameters or requirements are offered.
 */
using System;
using System.Collections.Generic;
using System.Linq;

using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.Calibration;
using Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Calibration;
using Brimeto.Brasatec.Interfaces.Vision;
using Brimeto.Brasatec.Interfaces.Calibration;
using Brimeto.Brasatec.Interfaces.TotalStation.Calibration;
using Brimeto.Brasatec.Interfaces.TotalStation.Targets;
using Brimeto.Brasatec.Interfaces.Vision.Focus;
using Brimeto.Brasatec.Interfaces.Vision.Camera;

namespace DeviceMessages
{
    internal class AutoFocusCalibrationDriver : AutoFocusCalibration
    {
        #region fields

        private readonly InstrumentSensor _sensor;
        private readonly BrasatecCalibrationBase _calibrationBase;
        private readonly CalibrationRunner _calibrationRunner;
        /// <summary>
        /// Set by step 2 and read by steps 6 and 7; stays zero if those steps run before it is
        /// measured.
        /// </summary>
        private double _face1Offset;
        private double _face2Offset;

        #endregion

        public AutoFocusCalibrationDriver(InstrumentSensor sensor, BrasatecCalibrationBase calibrationBase)
        {
            _sensor = sensor;
            _calibrationBase = calibrationBase;

            // The order in which these steps are passed to the runner below is the order they run,
            // and the later steps depend on offsets stored by the earlier ones.
            Step1AdjustFocus = new CalibrationStepManual(ManualAction.AdjustFocus);
            Step2MeasureOnFace1 = new CalibrationStepAutomatic(AutomaticAction.Measurement, StartMeasure);
            Step3ChangeFace = new CalibrationStepAutomatic(AutomaticAction.ChangeFace, ChangeFace);
            Step4AdjustFocus = new CalibrationStepManual(ManualAction.AdjustFocus);
            Step5MeasureOnFace2 = new CalibrationStepAutomatic(AutomaticAction.Measurement, StartMeasureSecond);
            Step6Result = new CalibrationStepResult(CalculateResults);
            Step7ApplyResults = new CalibrationStepAutomatic(AutomaticAction.WriteToEEPROM, WriteResult);

            // The runner reports each step change through OnCalibrationStepChanged.
            _calibrationRunner = new CalibrationRunner(this.OnCalibrationStepChanged, 
                Step1AdjustFocus,
                Step2MeasureOnFace1,
                Step3ChangeFace,
                Step4AdjustFocus,
                Step5MeasureOnFace2,
                Step6Result,
                Step7ApplyResults);
        }

        /// <summary>
        /// One reader serves both faces; the caller's out argument decides which offset field
        /// receives the instrument's value.
        /// </summary>
        private void Measure(out double offset)
        {
            _sensor.Instrument.GetOffset(out offset);
        }

        private IEnumerable<ICalibrationResult> CalculateResults(IEnumerable<ICalibrationParameter> calibrationParameters)
        {
            // The iterator runs only when enumerated, so both offsets are read at that moment and
            // the parameters are ignored.
            yield return new CalibrationResultAutoFocusOffset(_face1Offset, _face2Offset);
        }

        private void StartMeasure(IEnumerable<ICalibrationParameter> calibrationParameters)
        {
            Measure(out _face1Offset);

        }
        private void StartMeasureSecond(IEnumerable<ICalibrationParameter> calibrationParameters)
        {
            Measure(out _face2Offset);
        }

        private void ChangeFace(IEnumerable<ICalibrationParameter> calibrationParameters)
        {
            // The face change step only waits for the instrument to finish its current operation
            // before the second focus adjustment.
            _sensor.Instrument.WaitForCompletion();
        }
        private void WriteResult(IEnumerable<ICalibrationParameter> calibrationParameters)
        {
            // Both face offsets are written in a single call after the result step.
            _sensor.Instrument.SetFaceOffsetsFromAngles(_face1Offset, _face2Offset);
        }

        public override IEnumerable<CalibrationParameterType> ListSupportedParameterTypes()
        {
            // The list is empty, so CreateParameter throws for every type.
            yield break;
        }

        public override ICalibrationParameter CreateParameter(CalibrationParameterType type)
        {
            throw new NotSupportedException("Calibration Parameter type is not supported");
        }

        public override IEnumerable<CalibrationRequirementType> ListSupportedCalibrationRequirementTypes()
        {
            yield break;
        }

        public override ICalibrationRequirement GetCalibrationRequirement(CalibrationRequirementType type)
        {
            throw new NotSupportedException("Calibration Requirement type is not supported");
        }

        public override ICalibrationRequirement GetCalibrationRequirement(CalibrationRequirementType type, IEnumerable<ICalibrationParameter> parameters)
        {
            // The parameters are ignored and the call goes to the overload that always throws.
            return this.GetCalibrationRequirement(type);
        }

        public override void RunCalibrationBlocking(IEnumerable<ICalibrationParameter> parameters)
        {
            // The connection check comes before the active type is set, so a failed check leaves
            // the active type untouched.
            _sensor.CheckConnected();
            _calibrationBase.ActiveCalibrationType = this.Type;

            try
            {
                // The focus feature comes from the camera in the first slot.
                ICameraFeatureFocus focusFeature = _sensor.GetInterfaceInternal<IBrasatecVision>()
                    .GetCamera(CameraInformation.FirstSlot)
                    .GetFeature<ICameraFeatureFocus>(Brimeto.Brasatec.Interfaces.Vision.Camera.CameraFeatureType.Focus);

                // A null feature lets the run go on; only a camera in Nofocus mode stops it with
                // WorkingModeException.
                if (focusFeature != null &&
                    focusFeature.FocusMode == Brimeto.Brasatec.Interfaces.Vision.Focus.FocusMode.Nofocus)
                {
                    throw new WorkingModeException();
                }

                // An interrupted run is turned into an OperationCanceledException for the caller.
                if (_calibrationRunner.RunSteps(parameters.ToArray()) == CalibrationState.Interrupted)
                {
                    throw new Brimeto.Brasatec.OperationCanceledException("Operation has been canceled.");
                }
            }
            finally
            {
                // Resetting in finally clears the active type after success, cancellation or any
                // exception.
                _calibrationBase.ActiveCalibrationType = CalibrationType.None;
            }
        }

        public override void EndRunCalibration(IAsyncResult asyncResult)
        {
            // AsyncHelper completes a run started asynchronously and passes on its outcome.
            AsyncHelper.EndMethod(asyncResult);
        }

        public override IEnumerable<ICalibrationStep> Steps
        {
            get { return _calibrationRunner.Steps; }
        }
    }
}
