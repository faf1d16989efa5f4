namespace DeviceMessages
{
	using System;
	using System.Collections.Generic;
	using System.Linq;

	using Brimeto.Brasatec.DriverCommon;
	using Brimeto.Brasatec.DriverCommon.Interfaces.Calibration;
	using Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Calibration;
	using Brimeto.Brasatec.DriverCommon.Interfaces.Vision.Calibration;
	using Brimeto.Brasatec.Interfaces.Calibration;
	using Brimeto.Brasatec.Interfaces.TotalStation.Calibration;
	using Brimeto.Brasatec.Interfaces.TotalStation.Targets;
	using Brimeto.Brasatec.Interfaces.Vision.Calibration;
	using Brimeto.Brasatec.Interfaces.Vision.Camera;

	internal class AutomaticCameraCalibration : CameraCalibrationAutomatic
	{
		#region Fields

		/// <summary>
		/// Reference to the sensor
		/// </summary>
		private readonly InstrumentSensor
		sensor;

		/// <summary>
		/// Reference to the base class
		/// </summary>
		private readonly BrasatecCalibrationBase calibrationBase;

		/// <summary>
		/// Calibration runner
		/// </summary>
		private readonly CalibrationRunner
		calibrationRunner;

		/// <summary>
		/// Descriptor for the currently selected camera
		/// </summary>
		private CameraInformation
		selectedCamera;

		/// <summary>
		/// Ignore warning
		/// </summary>
		private bool
		ignoreWarning;

		private double
		measuredValue1;

		private double
		measuredValue2;

		private double
		measuredValue3;

		private double
		measuredValue4;

		/// <summary>
		/// List of available cameras
		/// </summary>
		private readonly List<CameraInformation>
		availableCameras;

		#endregion

		#region Constructors and Destructors

		/// <summary>
		/// Initializes a new instance of the <see cref="AutomaticCameraCalibration"/> class.
		/// </summary>
		/// <param name="sensor">Reference to the sensor</param>
		/// <param name="calibrationBase">Reference to the base class</param>
		public AutomaticCameraCalibration(
			InstrumentSensor sensor,
			BrasatecCalibrationBase calibrationBase)
		{
			CalibrationStepAutomatic
			measureStep;

			this.sensor = sensor;
			this.calibrationBase = calibrationBase;

			availableCameras = new List<CameraInformation>();

			// Only cameras the instrument reports are offered, in the fixed order telescope,
			// primary, overview, plummet.
			if (this.sensor.Instrument.HasCamera
				    (CameraInformation.TelescopeCamera))
			{
				this.availableCameras.Add(CameraInformation.TelescopeCamera);
			}

			if (this.sensor.Instrument.HasCamera
				    (CameraInformation.PrimaryCamera))
			{
				this.availableCameras.Add(CameraInformation.PrimaryCamera);
			}

			if (this.sensor.Instrument.HasCamera
				    (CameraInformation.OverviewCamera))
			{
				this.availableCameras.Add(CameraInformation.OverviewCamera);
			}

			if (this.sensor.Instrument.HasCamera
				    (CameraInformation.PlummetCamera))
			{
				this.availableCameras.Add(CameraInformation.PlummetCamera);
			}

			// Left at the default value when the instrument has no camera; ReadParameters later
			// sets the camera in use.
			selectedCamera = availableCameras.FirstOrDefault();

			Step1AimToTarget =
			new CalibrationStepManual(ManualAction.AimToTarget);

			measureStep = new CalibrationStepAutomatic(AutomaticAction.Measure, Measure);

			// Cancelling the measure step is passed on to the instrument so a running measurement
			// can be stopped.
			measureStep.SetCancelAction(this.sensor.Instrument.StopPositioning);

			Step2Measure = measureStep;

			Step3Result =
			new CalibrationStepResult(GetResults);

			Step4ApplyResults =
			new CalibrationStepAutomatic(
				AutomaticAction.ApplyResults,
				ApplyResults);

			// Steps run in the order given: aim, measure, show results, apply.
			calibrationRunner = new CalibrationRunner(
				OnCalibrationStepChanged,
				Step1AimToTarget,
				Step2Measure,
				Step3Result,
				Step4ApplyResults);
		}

		#endregion

		#region Methods

		/// <summary>
		/// Parameters used for measure step
		/// </summary>
		/// <param name="calibrationParameters">Parameters</param>
		private void
		Measure(IEnumerable<ICalibrationParameter>
		  calibrationParameters)
		{
			double slopeDistanceMin;

			// Parameters are read before the requirement lookup because the minimum distance
			// depends on the selected camera.
			ReadParameters(calibrationParameters);

			slopeDistanceMin = GetCalibrationRequirement<
				ICalibrationRequirementSlopeDistance>(
				    CalibrationRequirementTypeTotalstation.SlopeDistance,
				    calibrationParameters).SlopeDistanceMin;

			// Fills the four measured values that the result and apply steps later reuse, so
			// Measure must run before GetResults and ApplyResults.
			sensor.Instrument.MeasureCameraPositions
			(selectedCamera, out measuredValue1, out measuredValue2, out measuredValue3, out measuredValue4, ignoreWarning, slopeDistanceMin);
		}

		private IEnumerable<ICalibrationResult>
		GetResults(IEnumerable<ICalibrationParameter> calibrationParameters)
		{
			Point2D collimationError;

			// Each step re-reads the parameters, so the camera can change between steps; results
			// then use values measured with another camera.
			ReadParameters(calibrationParameters);

			sensor.Instrument.CalculateCollimationError(
				selectedCamera,
				measuredValue1,
				measuredValue2,
				measuredValue3,
				measuredValue4,
				out collimationError);

			yield return new CalibrationResultCollimationError(
				collimationError.X,
				collimationError.Y);
		}

		private void
		ReadParameters(IEnumerable<ICalibrationParameter>
		  calibrationParameters)
		{
			if (calibrationParameters == null)
			{
				throw new System.ArgumentNullException(
					"calibrationParameters");
			}

			CalibrationParameterIgnoreWarning ignoreWarningParameter;

			ignoreWarningParameter = calibrationParameters.OfType<CalibrationParameterIgnoreWarning>()
				  .FirstOrDefault();

			// When no ignore-warning parameter is passed, the value from an earlier call is kept
			// rather than reset.
			if (ignoreWarningParameter != null)
			{
				ignoreWarning = ignoreWarningParameter.Ignore;
			}

			CalibrationParameterCameraInformation
			cameraParameter = calibrationParameters
				  .OfType<CalibrationParameterCameraInformation>()
				  .FirstOrDefault();

			// Only a camera from availableCameras is accepted; a missing or unavailable camera
			// throws, so every step fails without an explicit valid camera parameter.
			if (cameraParameter != null &&
				    availableCameras.Contains(cameraParameter.CameraInformation))
			{
				selectedCamera = cameraParameter.CameraInformation;
			}
			else
			{
				throw new System.ArgumentNullException(
					"CameraInformation");
			}

			// The plummet camera always runs with warnings ignored, whatever the ignore-warning
			// parameter says.
			if (selectedCamera == CameraInformation.PlummetCamera)
			{
				ignoreWarning = true;
			}
		}

		private void
		ApplyResults(IEnumerable<ICalibrationParameter>
		  calibrationParameters)
		{
			ReadParameters(calibrationParameters);

			// Writes the measured values for the selected camera to the instrument; this is the
			// step that stores the calibration.
			sensor.Instrument.StoreCameraCorrection(selectedCamera, measuredValue1, measuredValue2, measuredValue3, measuredValue4);
		}

		/// <summary>
		/// Lists the calibration parameter types the calibration method provides.
		/// </summary>
		/// <returns>Collection of calibration parameters</returns>
		public override IEnumerable<CalibrationParameterType>
		ListSupportedParameterTypes()
		{
			yield return CalibrationParameterType.IgnoreWarning;
			yield return CalibrationParameterTypeVision.CameraInformation;
		}

		/// <summary>
		/// Lists the calibration requirement types the calibration method requires
		/// </summary>
		/// <returns>Needed calibration parameters</returns>
		public override IEnumerable<CalibrationRequirementType> ListSupportedCalibrationRequirementTypes()
		{
			yield return CalibrationRequirementTypeTotalstation.SlopeDistance;
		}

		/// <summary>
		/// Gets the requirements for calibration method
		/// </summary>
		/// <param name="type">Type of the requirement</param>
		/// <returns>Calibration requirement</returns>
		public override ICalibrationRequirement GetCalibrationRequirement(CalibrationRequirementType type)
		{
			//Defaults to 10 m AOI
			CameraInformation
			camera = selectedCamera;

			double
			slopeDistanceMin = 0;

			// Minimum slope distance in metres by camera; for example the overview camera needs a
			// target at least 50 m away.
			switch (camera)
			{
				case (CameraInformation.OverviewCamera):
				slopeDistanceMin = 50;
				break;
				case (CameraInformation.PrimaryCamera):
				slopeDistanceMin = 20;
				break;
				case (CameraInformation.TelescopeCamera):
				//100 mm equals 10 arcsec based on data in DDG which translates to AOI of 10 m.
				slopeDistanceMin = 10;
				break;
				case (CameraInformation.PlummetCamera):
				// NaN marks that the plummet camera has no minimum distance.
				slopeDistanceMin = double.NaN;
				break;
				default:
				// Reached when the selected camera is none of the four known ones, such as when
				// the instrument reports no cameras and selectedCamera keeps its default.
				throw new ArgumentOutOfRangeException();
			}

			if (type == CalibrationRequirementTypeTotalstation.SlopeDistance)
			{
				return
				new CalibrationRequirementSlopeDistance(slopeDistanceMin, double.NaN);
			}

			throw new NotSupportedException(
				"Calibration requirement type is not supported");
		}

		/// <summary>
		/// Gets the requirements for calibration method
		/// </summary>
		/// <param name="type">Type of the requirement</param>
		/// <param name="parameters">Parameters for adjusting the collection</param>
		/// <returns>Calibration requirement</returns>
		public override ICalibrationRequirement GetCalibrationRequirement(
			CalibrationRequirementType type,
			IEnumerable<ICalibrationParameter> parameters)
		{
			// Reading the parameters first lets the requirement reflect the camera passed in.
			ReadParameters(parameters);

			return GetCalibrationRequirement(type);
		}

		/// <summary>
		/// Creates a default parameter to be passed into the run method
		/// </summary>
		/// <param name="type">Type of parameter</param>
		/// <returns>calibration parameter</returns>
		public override ICalibrationParameter CreateParameter(CalibrationParameterType type)
		{
			// Only IgnoreWarning and CameraInformation are supported, matching
			// ListSupportedParameterTypes.
			if (IsSupported(type) == false)
			{
				throw new System.ArgumentException(
					"Parameter type is not supported.", "type");
			}

			if (type == CalibrationParameterTypeVision.CameraInformation)
			{
				// Defaults to the first available camera; throws when the instrument has no
				// camera.
				return new CalibrationParameterCameraInformation(
					availableCameras.First(), availableCameras);
			}

			if (type == CalibrationParameterType.IgnoreWarning)
			{
				return new CalibrationParameterIgnoreWarning(false);
			}

			throw new NotSupportedException(
				"Calibration parameter type is not supported");
		}

		/// <summary>
		/// Run all calibration steps blocking
		/// </summary>
		/// <param name="parameters">Parameters for calibration steps</param>
		public override void RunCalibrationBlocking(
			IEnumerable<ICalibrationParameter> parameters)
		{
			InstrumentSensor
				instrument = sensor;

			instrument.CheckConnected();

			// Marks this calibration as active while it runs; the finally block always resets it,
			// even when a check throws or the run is cancelled.
			calibrationBase.ActiveCalibrationType = Type;

			try
			{
				var
				target =
				sensor.GetInterfaceInternal<IBrasatecTargets>().GetTarget()
				as
				IPrismAdvancedTarget;

				// Calibration is refused when the current target works in prism-only mode.
				if (target != null &&
					    target.WorkingMode == WorkingMode.PrismOnly)
				{
					throw new WorkingModeException();
				}

				// A cancelled run is reported as an exception so callers of the blocking method
				// can tell it apart from a completed run.
				if (calibrationRunner.RunSteps(parameters.ToArray()) ==
					    CalibrationState.Canceled)
				{
					throw new Brimeto.Brasatec.OperationCanceledException(
						"Operation has been canceled.");
				}
			}
			finally
			{
				calibrationBase.ActiveCalibrationType = CalibrationType.None;
			}
		}

		/// <summary>
		/// Ends asynchronous operation Run
		/// </summary>
		/// <param name="asyncResult">Async result</param>
		public override void EndRunCalibration(IAsyncResult asyncResult)
		{
			AsyncHelper.EndMethod(asyncResult);
		}

		#endregion

		#region Public Properties

		/// <summary>Gets the calibration steps.</summary>
		/// <value>The calibration steps.</value>
		public override IEnumerable<ICalibrationStep> Steps
		{
			get
			{
				return this.calibrationRunner.Steps;
			}
		}

		#endregion

		/// <summary>
		/// The requirement of the given type for the parameters, as the requirement interface asked for.
		/// </summary>
		private T GetCalibrationRequirement<T>(CalibrationRequirementType type, IEnumerable<ICalibrationParameter> parameters)
			where T : class, ICalibrationRequirement
		{
			return (T)GetCalibrationRequirement(type, parameters);
		}
	}
}
