using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.Calibration;
using Brimeto.Brasatec.DriverCommon.Interfaces.Vision.Calibration;
using Brimeto.Brasatec.Interfaces.Calibration;
using Brimeto.Brasatec.Interfaces.Vision;
using Brimeto.Brasatec.Interfaces.Vision.Calibration;
using Brimeto.Brasatec.Interfaces.Vision.Camera;

namespace DeviceMessages
{
    /// <summary>
    /// Camera calibration reset implementation
    /// </summary>
    class CameraResetCalibration : CameraCalibrationReset
    {
        /// <summary>
        /// Sensor where the calibration is performed
        /// </summary>
        private readonly InstrumentSensor sensor;

        /// <summary>
        /// Calibration base instance for the sensor where the calibration is performed
        /// </summary>
        private readonly BrasatecCalibrationBase calibrationBase;

        /// <summary>
        /// Calibration runner
        /// </summary>
        private readonly CalibrationRunner calibrationRunner;

        /// <summary>
        /// Camera Information to calibrate.
        /// </summary>
        private CameraInformation cameraInformation;

        /// <summary>
        /// supported camera resolution
        /// </summary>
        private readonly List<CameraInformation> supportedCameras;

        public CameraResetCalibration(InstrumentSensor sensor, BrasatecCalibrationBase calibrationBase)
        {
            this.sensor = sensor;

            // Cameras are added in a fixed order: low resolution, low resolution wide angle,
            // overview, high resolution. That order decides the default camera and the first entry
            // offered by CreateParameter.
            supportedCameras = new List<CameraInformation>();

            if (this.sensor.Instrument.IsCameraSupported(CameraInformation.CamLowRes))
            {
                supportedCameras.Add(CameraInformation.CamLowRes);
            }

            if (this.sensor.Instrument.IsCameraSupported(CameraInformation.CamLowResWideAngle))
            {
                supportedCameras.Add(CameraInformation.CamLowResWideAngle);
            }
            
            if (this.sensor.Instrument.IsCameraSupported(CameraInformation.CamOverview))
            {
                supportedCameras.Add(CameraInformation.CamOverview);
            }
            
            if (this.sensor.Instrument.IsCameraSupported(CameraInformation.CamHiRes))
            {
                supportedCameras.Add(CameraInformation.CamHiRes);
            }

            // Default camera before any parameters are validated. It is null when the instrument
            // has none of the four cameras.
            cameraInformation = supportedCameras.FirstOrDefault();

            this.calibrationBase = calibrationBase;
            // The runner owns this one step, and Steps exposes the same instance. The step calls
            // back into SetCameraCalibrationReset with the run parameters.
            Step1ResetCalibration = new CalibrationStepAutomatic(AutomaticAction.Reset, SetCameraCalibrationReset);
            calibrationRunner = new CalibrationRunner(OnCalibrationStepChanged, new[] { Step1ResetCalibration });
        }

        /// <summary>
        /// Perform auto calibration reset
        /// </summary>
        /// <param name="calibrationParameters">List of calibration parameters (Camera Information)</param>
        private void SetCameraCalibrationReset(IEnumerable<ICalibrationParameter> calibrationParameters)
        {
            // Validation runs first, and it also stores the chosen camera in cameraInformation, so
            // the reset uses the camera from the parameters rather than the one picked in the
            // constructor.
            ValidateCalibrationParameters(calibrationParameters);
            // Not reached if validation throws, so no reset is sent for a missing or unlisted
            // camera.
            sensor.Instrument.ApplyCameraOffset(cameraInformation);
        }

        /// <summary>
        /// Validate CameraInformation
        /// </summary>
        /// <param name="calibrationParameters">Instance of CalibrationParameterCameraInformation</param>
        private void ValidateCalibrationParameters(IEnumerable<ICalibrationParameter> calibrationParameters)
        {
            if (calibrationParameters == null)
            {
                throw new ArgumentNullException("calibrationParameters");
            }

            // obtain the first parameter 
            var parameter = calibrationParameters.OfType<CalibrationParameterCameraInformation>().FirstOrDefault();

            // Validate whether the parameter is of type CalibrationParameterCameraInformation
            if (parameter == null)
            {
                throw new ArgumentNullException("CameraInformation");
            }
            
            // Validate whether the calibrationParameter (CameraInformation) is supported.
            if (!supportedCameras.Contains(parameter.CameraInformation))
                throw new ArgumentNullException("CameraInformation");

            // Update the camera information
            cameraInformation = parameter.CameraInformation;
        }

        /// <summary>
        /// Returns a list of CalibrationParameterTypes supported by current instrument.
        /// </summary>
        /// <returns>Returns a list of supported parameter types</returns>
        public override IEnumerable<CalibrationParameterType> ListSupportedParameterTypes()
        {
            yield return CalibrationParameterTypeVision.CameraInformation;
        }

        /// <summary>
        /// Returns a list of CalibrationRequirementTypes supported by current instrument.
        /// </summary>
        /// <returns>Returns a list of supported requirement types</returns>
        public override IEnumerable<CalibrationRequirementType> ListSupportedCalibrationRequirementTypes()
        {
            // No requirement types are listed, which matches GetCalibrationRequirement rejecting
            // every type.
            yield break;
        }

        /// <summary>
        /// Gets a single calibration requirement. 
        /// The TotalStation will determine what parameter types are required for the desired type of calibration. 
        /// If the instrument does not support the desired type of calibration, an exception should be thrown.
        /// </summary>
        /// <param name="type">Type of the calibration</param>
        /// <returns>Returns a calibration requirement for the specified type of calibration</returns>
        /// <exception cref="System.NotSupportedException">Calibration requirement type is not supported</exception>
        public override ICalibrationRequirement GetCalibrationRequirement(CalibrationRequirementType type)
        {
            throw new NotSupportedException("Calibration requirement type is not supported");
        }

        /// <summary>
        /// Generate a calibration requirement for the use cased when the user wants to ignore a certain calibration misalignment error or warning. 
        /// In this case, the parameters determined by the TotalStation are chosen using the callback for GetCalibrationRequirement and the user can then override them. 
        /// This can be thought of roughly as allowing the driver to "pre-fill" the parameters that can be optionally set by the user.
        /// </summary>
        /// <param name="type">Type of the calibration</param>
        /// <param name="parameters">The parameters used to create the calibration requirement</param>
        /// <returns>Returns a calibration requirement for the specified type of calibration</returns>
        public override ICalibrationRequirement GetCalibrationRequirement(CalibrationRequirementType type,
            IEnumerable<ICalibrationParameter> parameters)
        {
            // Validation can throw before the requirement lookup. If it passes, the stored camera
            // choice is updated even though the lookup below always throws NotSupportedException.
            ValidateCalibrationParameters(parameters);
            return GetCalibrationRequirement(type);
        }

        /// <summary>
        /// Creates an calibration parameter used in this calibration type.
        /// </summary>
        /// <param name="type">Type of the calibration parameter</param>
        /// <returns>Returns an instance of CalibrationParameter</returns>
        /// <exception cref="System.NotSupportedException">Calibration parameter type is not supported</exception>
        public override ICalibrationParameter CreateParameter(CalibrationParameterType type)
        {
            if (!IsSupported(type))
            {
                throw new ArgumentException("Parameter type is not supported.", "type");
            }
            
            if (type == CalibrationParameterTypeVision.CameraInformation)
            {
                // The parameter is pre-filled with the first supported camera and offers the whole
                // supported list. First() throws when the instrument has no supported camera.
                return new CalibrationParameterCameraInformation(supportedCameras.First(), supportedCameras);
            }           
            
            // Reached only if IsSupported accepts this type, since ListSupportedParameterTypes
            // returns only the camera information type.
            if (type == CalibrationParameterType.IgnoreWarning)
            {
                return new CalibrationParameterIgnoreWarning(false);
            }

            throw new NotSupportedException("Calibration parameter type is not supported");
        }

        /// <summary>
        /// After setting all the parameters in the CalibrationRequirement returned from GetCalibrationRequirement(), call this method to perform the calibration using the callback for PerformCalibration.
        /// </summary>
        /// <param name="parameters">Parameters for calibrating</param>
        /// <exception cref="Brimeto.Brasatec.OperationCanceledException">Operation has been canceled.</exception>
        public override void RunCalibrationBlocking(IEnumerable<ICalibrationParameter> parameters)
        {
            // Checked before the active calibration type is set, so a disconnected sensor fails
            // without touching the calibration state.
            sensor.CheckConnected();

            // Set before the steps run, so the calibration base reports this calibration as active
            // for the whole run.
            calibrationBase.ActiveCalibrationType = Type;
            try
            {
                // The step list holds only the reset step, so this runs a single automatic reset.
                // A canceled run is turned into an exception, so callers only see a normal return
                // when the run was not canceled.
                if (calibrationRunner.RunSteps(parameters.ToArray()) == CalibrationState.Canceled)
                {
                    throw new Brimeto.Brasatec.OperationCanceledException("Operation has been canceled.");
                }
            }
            finally
            {
                // Cleared on every exit path, including a cancel or a failed step, so the
                // calibration base never stays marked as running this calibration after the call
                // returns.
                calibrationBase.ActiveCalibrationType = CalibrationType.None;
            }
        }

        /// <summary>
        /// Ends the beginning of the run calibration.
        /// </summary>
        /// <param name="asyncResult">Async result</param>
        /// <exception cref="System.ArgumentNullException">Occurs when asyncResult is null</exception>
        public override void EndRunCalibration(IAsyncResult asyncResult)
        {
            AsyncHelper.EndMethod(asyncResult);
        }

        /// <summary>
        /// List of calibration steps.
        /// </summary>
        public override IEnumerable<ICalibrationStep> Steps
        {
            get { return calibrationRunner.Steps; }
        }
    }
}
