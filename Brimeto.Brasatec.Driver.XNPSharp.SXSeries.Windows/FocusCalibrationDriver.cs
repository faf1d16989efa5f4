/*
 * Runs a seven-step laser focus calibration: the user adjusts focus, the driver reads a focus
 * offset on face 1, changes face, the user adjusts focus again, the driver reads the offset on
 * face 2, reports both offsets and finally writes them to the instrument. The constructor binds
 * each automatic step to a private method and hands the ordered steps to a CalibrationRunner,
 * which reports step changes through the base class's OnCalibrationStepChanged. The two offset
 * fields are the state shared between the measuring steps, GetResults and ApplyResults.
 * RunCalibrationBlocking checks preconditions, marks the calibration active, runs the steps and
 * clears the active marker afterwards.
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace DeviceMessages {
	internal class FocusCalibrationDriver : Brimeto.Brasatec.Interfaces.TotalStation.Calibration.LaserFocusCalibration {
		private readonly InstrumentSensor sensor;
		private readonly Brimeto.Brasatec.DriverCommon.Interfaces.Calibration.BrasatecCalibrationBase calibrationBase;
		private readonly Brimeto.Brasatec.DriverCommon.Interfaces.Calibration.CalibrationRunner calibrationRunner;
		/// <summary>
		/// Written only by MeasureOnFace1 and read by GetResults and ApplyResults; it stays 0 until
		/// that step runs and keeps its value between runs on the same instance.
		/// </summary>
		private double face1Offset;
		private double face2Offset;

		public FocusCalibrationDriver(InstrumentSensor sensor, Brimeto.Brasatec.DriverCommon.Interfaces.Calibration.BrasatecCalibrationBase calibrationBase) {
			this.sensor = sensor;
			this.calibrationBase = calibrationBase;
			Step1AdjustFocus = new Brimeto.Brasatec.DriverCommon.Interfaces.Calibration.CalibrationStepManual(Brimeto.Brasatec.Interfaces.Calibration.ManualAction.AdjustFocus);
			Step2MeasureOnFace1 = new Brimeto.Brasatec.DriverCommon.Interfaces.Calibration.CalibrationStepAutomatic(Brimeto.Brasatec.Interfaces.Calibration.AutomaticAction.Measure, this.MeasureOnFace1);
			Step3ChangeFace = new Brimeto.Brasatec.DriverCommon.Interfaces.Calibration.CalibrationStepAutomatic(Brimeto.Brasatec.Interfaces.Calibration.AutomaticAction.ChangeFace, this.ChangeFace);
			Step4AdjustFocus = new Brimeto.Brasatec.DriverCommon.Interfaces.Calibration.CalibrationStepManual(Brimeto.Brasatec.Interfaces.Calibration.ManualAction.AdjustFocus);
			Step5MeasureOnFace2 = new Brimeto.Brasatec.DriverCommon.Interfaces.Calibration.CalibrationStepAutomatic(Brimeto.Brasatec.Interfaces.Calibration.AutomaticAction.Measure, this.MeasureOnFace2);
			Step6Result = new Brimeto.Brasatec.DriverCommon.Interfaces.Calibration.CalibrationStepResult(new Func<IEnumerable<Brimeto.Brasatec.Interfaces.Calibration.ICalibrationParameter>, IEnumerable<Brimeto.Brasatec.Interfaces.Calibration.ICalibrationResult>>(this.GetResults));
			Step7ApplyResults = new Brimeto.Brasatec.DriverCommon.Interfaces.Calibration.CalibrationStepAutomatic(Brimeto.Brasatec.Interfaces.Calibration.AutomaticAction.ApplyResults, this.ApplyResults);
			// The array lists the steps in their numbered order, and the runner's step-changed
			// notifications are routed to the base class's OnCalibrationStepChanged.
			this.calibrationRunner = new Brimeto.Brasatec.DriverCommon.Interfaces.Calibration.CalibrationRunner(base.OnCalibrationStepChanged, new Brimeto.Brasatec.Interfaces.Calibration.ICalibrationStep[7] {
				Step1AdjustFocus,
				Step2MeasureOnFace1,
				Step3ChangeFace,
				Step4AdjustFocus,
				Step5MeasureOnFace2,
				Step6Result,
				Step7ApplyResults
			});
		}
		/// <summary>
		/// The value comes from the instrument through CalculateLaserFocusOffset; no scaling is applied here.
		/// </summary>
		private void ReadFocusOffset(out double offset) {
			this.sensor.Instrument.CalculateLaserFocusOffset(out offset);
		}
		/// <summary>
		/// Ignores its parameters and yields one CalibrationResultAutoFocusOffset built from both
		/// stored offsets; because this is an iterator, the fields are read when the sequence is
		/// enumerated, not when the method is called.
		/// </summary>
		private System.Collections.Generic.IEnumerable<Brimeto.Brasatec.Interfaces.Calibration.ICalibrationResult> GetResults(System.Collections.Generic.IEnumerable<Brimeto.Brasatec.Interfaces.Calibration.ICalibrationParameter> calibrationParameters) {
			yield return new Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Calibration.CalibrationResultAutoFocusOffset(this.face1Offset, this.face2Offset);
		}
		/// <summary>
		/// Sends both stored offsets to the instrument in one call; the parameters are ignored.
		/// </summary>
		private void ApplyResults(System.Collections.Generic.IEnumerable<Brimeto.Brasatec.Interfaces.Calibration.ICalibrationParameter> calibrationParameters) {
			this.sensor.Instrument.SetLaserFocusOffsets(this.face1Offset, this.face2Offset);
		}
		/// <summary>
		/// Yields nothing, so no parameter types are offered; CreateParameter throws for every type
		/// to match.
		/// </summary>
		public override System.Collections.Generic.IEnumerable<Brimeto.Brasatec.Interfaces.Calibration.CalibrationParameterType> ListSupportedParameterTypes() {
			yield break;
		}
		public override Brimeto.Brasatec.Interfaces.Calibration.ICalibrationParameter CreateParameter(Brimeto.Brasatec.Interfaces.Calibration.CalibrationParameterType type) {
			throw new System.NotSupportedException("Calibration Parameter type is not supported");
		}
		/// <summary>
		/// Yields nothing, so no requirement types are offered; both GetCalibrationRequirement
		/// overloads throw to match.
		/// </summary>
		public override System.Collections.Generic.IEnumerable<Brimeto.Brasatec.Interfaces.Calibration.CalibrationRequirementType> ListSupportedCalibrationRequirementTypes() {
			yield break;
		}
		public override Brimeto.Brasatec.Interfaces.Calibration.ICalibrationRequirement GetCalibrationRequirement(Brimeto.Brasatec.Interfaces.Calibration.CalibrationRequirementType type) {
			throw new System.NotSupportedException("Calibration Requirement type is not supported");
		}
		/// <summary>
		/// Delegates to the one-argument overload, so it throws NotSupportedException whatever
		/// parameters are passed.
		/// </summary>
		public override Brimeto.Brasatec.Interfaces.Calibration.ICalibrationRequirement GetCalibrationRequirement(Brimeto.Brasatec.Interfaces.Calibration.CalibrationRequirementType type, System.Collections.Generic.IEnumerable<Brimeto.Brasatec.Interfaces.Calibration.ICalibrationParameter> parameters) {
			return this.GetCalibrationRequirement(type);
		}
		/// <summary>
		/// The connection check runs before ActiveCalibrationType is set, so a failure there leaves
		/// the marker untouched; from then on the finally block resets it to None on success,
		/// cancellation or any exception.
		/// </summary>
		public override void RunCalibrationBlocking(System.Collections.Generic.IEnumerable<Brimeto.Brasatec.Interfaces.Calibration.ICalibrationParameter> parameters) {
			this.sensor.CheckConnected();
			this.calibrationBase.ActiveCalibrationType = this.Type;
			try {
				// Looks up the overview camera's focus feature; if it exists and is in Auto mode
				// the run is refused with WorkingModeException before any step executes, while a
				// missing feature skips the check.
				Brimeto.Brasatec.Interfaces.Vision.Camera.ICameraFeatureFocus featureFocus = this.sensor.GetInterfaceInternal<Brimeto.Brasatec.Interfaces.Vision.IBrasatecVision>()
					.GetCamera(Brimeto.Brasatec.Interfaces.Vision.Camera.CameraInformation.Overview)
					.GetFeature<Brimeto.Brasatec.Interfaces.Vision.Camera.ICameraFeatureFocus>(Brimeto.Brasatec.Interfaces.Vision.Camera.CameraFeatureType.Focus);
				if (featureFocus != null && featureFocus.FocusMode == Brimeto.Brasatec.Interfaces.Vision.Focus.FocusMode.Auto)
					throw new Brimeto.Brasatec.Interfaces.TotalStation.Targets.WorkingModeException();
				// The as cast yields null for any other target type, so only an advanced laser
				// pointer target whose OperationMode is OFF triggers NoLaserPointerException.
				Brimeto.Brasatec.Interfaces.TotalStation.Targets.ILaserPointerAdvancedTarget laserPointerTarget = this.sensor.GetInterfaceInternal<Brimeto.Brasatec.Interfaces.TotalStation.Targets.IBrasatecTargets>().GetTarget() as Brimeto.Brasatec.Interfaces.TotalStation.Targets.ILaserPointerAdvancedTarget;
				if (laserPointerTarget != null && laserPointerTarget.OperationMode == Brimeto.Brasatec.Interfaces.TotalStation.Targets.LaserPointerOperationMode.OFF)
					throw new Brimeto.Brasatec.Interfaces.TotalStation.Targets.NoLaserPointerException();
				// ToArray materializes the parameters once before the steps run; a Canceled result
				// becomes an OperationCanceledException, and every other final state returns
				// normally.
				if (this.calibrationRunner.RunSteps(parameters.ToArray()) == Brimeto.Brasatec.Interfaces.Calibration.CalibrationState.Canceled)
					throw new Brimeto.Brasatec.OperationCanceledException("Operation has been canceled.");
			}
			finally {
				this.calibrationBase.ActiveCalibrationType = Brimeto.Brasatec.Interfaces.Calibration.CalibrationType.None;
			}
		}
		public override void EndRunCalibration(System.IAsyncResult asyncResult) {
			Brimeto.Brasatec.DriverCommon.AsyncHelper.EndMethod(asyncResult);
		}
		public override System.Collections.Generic.IEnumerable<Brimeto.Brasatec.Interfaces.Calibration.ICalibrationStep> Steps {
			get {
				return this.calibrationRunner.Steps;
			}
		}
		/// <summary>
		/// Step 2 action: stores the instrument's current focus offset as the face 1 value; step
		/// parameters are ignored.
		/// </summary>
		private void MeasureOnFace1(System.Collections.Generic.IEnumerable<Brimeto.Brasatec.Interfaces.Calibration.ICalibrationParameter> p) {
			this.ReadFocusOffset(out this.face1Offset);
		}
		/// <summary>
		/// Step 3 action: switches the instrument to the other face between the two measurements.
		/// </summary>
		private void ChangeFace(System.Collections.Generic.IEnumerable<Brimeto.Brasatec.Interfaces.Calibration.ICalibrationParameter> p) {
			this.sensor.Instrument.ChangeFace();
		}
		/// <summary>
		/// Step 5 action: stores the focus offset read after the face change as the face 2 value.
		/// </summary>
		private void MeasureOnFace2(System.Collections.Generic.IEnumerable<Brimeto.Brasatec.Interfaces.Calibration.ICalibrationParameter> p) {
			this.ReadFocusOffset(out this.face2Offset);
		}
	}
}
