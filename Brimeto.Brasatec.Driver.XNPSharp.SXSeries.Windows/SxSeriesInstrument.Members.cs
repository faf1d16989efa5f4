using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using Brimeto.Brasatec;
using Brimeto.Brasatec.Interfaces.Scanner.Points;
using Brimeto.Brasatec.Interfaces.Scanner;
using Brimeto.Brasatec.Interfaces.TotalStation.Observations;
using Brimeto.Brasatec.Interfaces.TotalStation.Targets;
using Brimeto.Brasatec.Interfaces.Utilities.Frame;
using Brimeto.Brasatec.Interfaces.Vision.Camera;
using Brimeto.Brasatec.Interfaces.Vision.CaptureParameter;
using Brimeto.Core.FileTransfer;
using Brimeto.Types;
using Brimeto.Xnp.Wrapper;

namespace DeviceMessages
{
    internal partial class SxSeriesInstrument
    {
        /// <summary>
        /// The handler of the imaging device (client id 23): camera sessions, collimation and
        /// auto focus calibration.
        /// </summary>
        private IXnpDeviceHandler arr;

        /// <summary>
        /// True when the connected instrument reports the capability as valid and functional.
        /// </summary>
        private bool HasCapability(CapabilityId capability)
        {
            return base.Supports((Brimeto.Core.CoreCommon.CapabilityId)(ushort)capability);
        }

        private bool IsCapabilitySupported(CapabilityId capability)
        {
            return HasCapability(capability);
        }

        internal bool SupportsWifi()
        {
            return base.Supports(Brimeto.Core.CoreCommon.CapabilityId.FuncWiFi);
        }

        internal bool SupportsRadio()
        {
            return base.Supports(Brimeto.Core.CoreCommon.CapabilityId.FuncLongRangeRadio);
        }

        internal bool IsLaserPointerSupportedMode()
        {
            return HasLaserPointer();
        }

        /// <summary>
        /// The largest joystick speed the instrument allows (its horizontal joystick limit).
        /// </summary>
        internal double MaxDeviation
        {
            get { return instrumentData.JoystickHaSpeedLimit; }
        }

        /// <summary>
        /// True while the telescope is in face 1 (vertical angle below pi), as the joystick mapping
        /// asks.
        /// </summary>
        internal bool MinimumFaceTolerance
        {
            get { return IsQuarterTurn(); }
        }

        // The vertical angle limits of a turn: face 1 from the zenith to its position limit, face 2
        // from its position limit to a full circle (InstrumentLimitsResponse, read by GetCapabilities).
        internal double MinLimitVerticalAngle
        {
            get { return 0.0; }
        }

        internal double MaxLimitVerticalAngle
        {
            get { return instrumentData.F1PositionLimit; }
        }

        internal double MinLimitVerticalAngleF2
        {
            get { return instrumentData.F2PositionLimit; }
        }

        internal double MaxLimitVerticalAngleF2
        {
            get { return 2.0 * Math.PI; }
        }

        /// <summary>
        /// Sets the laser pointer as direct-reflex target in the operation mode asked for (the
        /// mapping BuildTarget reads back): Alignment and the positioning modes keep the pointer
        /// locked on, Rtk flashes.
        /// </summary>
        private void ApplyLaserPointerTarget(ILaserPointerAdvancedTarget target)
        {
            var settings = new LaserPointerSettings
            {
                PowerMode = LaserPointerPowerMode.Standard,
                FlashingMode = LaserPointerFlashingMode.Off
            };
            switch (target.OperationMode)
            {
                case LaserPointerOperationMode.Alignment:
                    settings.PowerMode = LaserPointerPowerMode.Alignment;
                    break;
                case LaserPointerOperationMode.Rtk:
                    settings.PowerMode = LaserPointerPowerMode.Positioning;
                    settings.FlashingMode = LaserPointerFlashingMode.Flashing;
                    break;
                case LaserPointerOperationMode.Helmer:
                    settings.PowerMode = LaserPointerPowerMode.Positioning;
                    break;
            }
            SendRequest(new SetActiveTargetDr2Request(settings));
            angleState.IsLocked = settings.PowerMode != LaserPointerPowerMode.Standard;
            angleState.IsEnabled = true;
        }

        /// <summary>
        /// True when the instrument's active target is a prism.
        /// </summary>
        internal bool GetTargetType_IsPrism()
        {
            GetActiveTargetResponse activeTargetResponse;
            SendRequestForResponse<GetActiveTargetResponse>(new GetActiveTargetRequest(), out activeTargetResponse);
            return activeTargetResponse.CurrentTarget == ActiveTarget.Prism;
        }

        /// <summary>
        /// The air pressure (hPa) of the last instrument status.
        /// </summary>
        internal double GetAirPressure()
        {
            return GetTiltX();
        }

        /// <summary>
        /// The stored tilt calibration offset: sighting axis in DeltaX, trunnion axis in DeltaY.
        /// </summary>
        internal void GetTiltOffset(out Vector2 offset)
        {
            GetTiltCalibrationOffsetResponse response;
            SendRequestForResponse<GetTiltCalibrationOffsetResponse>(new GetTiltCalibrationOffsetRequest(), out response);
            offset = new Vector2 { DeltaX = (double)response.Offset.Sighting, DeltaY = (double)response.Offset.Trunnion };
        }

        // Turning (servo).
        internal void StopTurning()
        {
            Halt();
        }

        internal void TurnTo(SphericalAngles angles)
        {
            SetSphericalAngles(angles);
        }

        internal void TurnToVerticalAngle(double verticalAngle)
        {
            SetVerticalAngle(verticalAngle);
        }

        /// <summary>
        /// Turns to the horizontal angle, keeping the current vertical angle.
        /// </summary>
        internal void TurnToHorizontalAngle(double horizontalAngle)
        {
            AngularPosition current = GetLatestAngleData();
            SetSphericalAngles(new SphericalAngles(horizontalAngle, (double)current.VerticalAngle));
        }

        // Measuring.
        internal IObservationContainer Measure(bool prism, double stdDevDistance, double stdDevDirection)
        {
            // The target (prism or direct reflex) is set on the instrument beforehand; a measurement
            // always takes angles and the distance to it.
            return MeasureObservations(true, stdDevDistance, stdDevDirection);
        }

        internal double GetLastStdDevDistance()
        {
            return GetStdDevDistance();
        }

        internal double GetLastStdDevDirection()
        {
            return GetStdDevDirection();
        }

        internal void CancelMeasurement()
        {
            ResetInstrument2();
        }

        internal void ReleaseMeasurement()
        {
            SignalReset();
        }

        // Searching.
        internal void SearchRelative(double horizontalRange, double verticalRange)
        {
            SetSearchWindow(horizontalRange, verticalRange);
        }

        internal void StopSearch()
        {
            Stop();
        }

        internal void SendStopSearch()
        {
            Stop();
        }

        // Tracking.
        internal void BeginTracking(OutputRate rate)
        {
            StartTrackingAtRate(rate);
        }

        internal void EndTracking()
        {
            StopTracking();
        }

        internal void ReleaseTracking()
        {
            SignalReset();
        }

        internal void ReapplyTarget(ITarget target)
        {
            ApplyTarget(target);
        }

        // Status light.
        internal void SetStatusLightState(Brimeto.Brasatec.Interfaces.StatusLight.StatusLightState state)
        {
            SetStatusLight(state);
        }

        // Service information.
        internal bool HasServiceDate()
        {
            return Connection.SensorServiceDate != null;
        }

        internal DateTime GetNextServiceDate()
        {
            return GetSensorServiceTime();
        }

        /// <summary>
        /// A service is due once the next service date has passed.
        /// </summary>
        internal bool IsServiceDue()
        {
            return HasServiceDate() && GetSensorServiceTime() <= DateTime.UtcNow;
        }

        // EDM carrier (PPM correction).
        internal double CarrierWaveLength
        {
            get
            {
                SenderWavelengthResponse response;
                SendRequestForResponse<SenderWavelengthResponse>(new SenderWavelengthRequest(), out response);
                return (double)response.WaveLength;
            }
        }

        internal double GroupRefractionIndex
        {
            get
            {
                SenderWavelengthResponse response;
                SendRequestForResponse<SenderWavelengthResponse>(new SenderWavelengthRequest(), out response);
                return (double)response.GroupRefractionIndex;
            }
        }

        // Compensator (tilt) calibration.
        internal void CalibrateTiltOffset()
        {
            RequestSensorWarmup();
        }

        internal void StopTiltCalibration()
        {
            ResetCalibration();
        }

        // Laser focus calibration.
        internal void CalculateLaserFocusOffset(out double offset)
        {
            GetStepperOffset(out offset);
        }

        internal void SetLaserFocusOffsets(double offsetFace1, double offsetFace2)
        {
            SetStoredFaceOffsets(offsetFace1, offsetFace2);
        }

        internal void ChangeFace()
        {
            WaitForCompletion();
        }

        /// <summary>
        /// Starts a scan of a planar frame given by its vertices.
        /// </summary>
        internal void SetPlanarScanVertices(IEnumerable<HaVaAngles> vertices, PointFormatType pointFormat, IScanResolution resolution)
        {
            this.pointFormat = pointFormat;
            TArray<DualAxisValue> polygon = new TArray<DualAxisValue>(vertices.Select(v => new DualAxisValue((TD64)v.HorizontalAngle, (TD64)v.VerticalAngle)).ToArray());
            var request = new StartScanPlanarFrameAngularResolutionRequest(MapResolutionToPreset(resolution), PointFormat.Default, polygon);
            StartScanPlanarFrameAngularResolutionResponse response;
            this.SendRequestForResponse(request, out response);
            scanFileName = (string)response.ScanHeaderFileName;
            scanIndices.Clear();
        }

        /// <summary>
        /// Estimates the scan of a solid-angle frame given by its vertices (the planar-frame
        /// estimate of the instrument).
        /// </summary>
        private ScanProgress CreateSolidAngleScanRequest(IFramePolygonal frame, IScanResolution resolution)
        {
            TArray<DualAxisValue> vertices = new TArray<DualAxisValue>(frame.VertexList.Select(v => new DualAxisValue((TD64)v.HorizontalAngle, (TD64)v.VerticalAngle)).ToArray());
            var request = new EstimateScanTimePlanarFrameAngularResolutionRequest(MapResolutionToPreset(resolution), PointFormat.Default, vertices);
            EstimateScanTimePlanarFrameAngularResolutionResponse response;
            this.SendRequestForResponse(request, out response);
            return response.Estimation;
        }

        /// <summary>
        /// Reads the update entries that a device file lists.
        /// </summary>
        private void ReadUpdateInfoList(UpdateInfoList list, string version, FileArea area, string fileName)
        {
            ReadListFile(list, version, area, fileName);
        }

        private void ListPanoramaImagesFromDirectory(PanoramaImageList list, string version, FileArea area, string fileName)
        {
            ReadListFile(list, version, area, fileName);
        }

        /// <summary>
        /// A list file on the device: its version tag (TStringA), then the list value type.
        /// </summary>
        private void ReadListFile(Brimeto.Types.Devices.DeviceValueType list, string version, FileArea area, string fileName)
        {
            using (Stream stream = ReadDeviceFile(area, fileName))
            {
                stream.Position = 0;
                BinaryReader reader = new BinaryReader(stream);
                TStringA tag = TStringA.FromBinaryStream(reader);
                if ((string)tag != version)
                {
                    throw new InvalidDataException("Unexpected list file version " + (string)tag + ", expected " + version + ".");
                }
                list.ParseBinaryStream(reader, (int)(stream.Length - stream.Position));
            }
        }

        // Cameras.
        /// <summary>
        /// The serial number the camera images carry: the instrument's.
        /// </summary>
        internal string InstrumentSerialNumber
        {
            get { return Connection.SensorDataSerial; }
        }

        internal bool HasCamera(CameraInformation cameraInfo)
        {
            return IsCameraSupported(cameraInfo);
        }

        internal bool GetCameraSupport(CameraInformation cameraInfo)
        {
            return IsCameraSupported(cameraInfo);
        }

        internal bool IsSensorEVX()
        {
            return IfCamera2Available();
        }

        internal bool IsCamera1Available()
        {
            return IfCamera1Available();
        }

        internal bool GetSupportsOdsFeatureUnit()
        {
            return IfUsingCam2Generic();
        }

        internal void StopPositioning()
        {
            StopMeasurement();
        }

        internal void MeasureCameraPositions(CameraInformation cameraInfo, out double measurementFace1Value1, out double measurementFace1Value2, out double measurementFace2Value1, out double measurementFace2Value2, bool ignoreWarning, double requiredDistance)
        {
            CalibrateCamera(cameraInfo, out measurementFace1Value1, out measurementFace1Value2, out measurementFace2Value1, out measurementFace2Value2, ignoreWarning, requiredDistance);
        }

        internal void CalculateCollimationError(CameraInformation cameraInfo, double measurementFace1Value1, double measurementFace1Value2, double measurementFace2Value1, double measurementFace2Value2, out Point2D error)
        {
            ReadCameraOffsets(cameraInfo, measurementFace1Value1, measurementFace1Value2, measurementFace2Value1, measurementFace2Value2, out error);
        }

        internal void StoreCameraCorrection(CameraInformation cameraInfo, double measurementFace1Value1, double measurementFace1Value2, double measurementFace2Value1, double measurementFace2Value2)
        {
            AddCollimationCorrection(cameraInfo, measurementFace1Value1, measurementFace1Value2, measurementFace2Value1, measurementFace2Value2);
        }

        /// <summary>
        /// Stores the correction from the two face measurements on the instrument (as
        /// ReadCameraOffsets computes it): a pixel correction for the long range camera, a
        /// collimation for the others.
        /// </summary>
        internal void AddCollimationCorrection(CameraInformation cameraInfo, double measurementFace1Value1, double measurementFace1Value2, double measurementFace2Value1, double measurementFace2Value2)
        {
            if (cameraInfo == CameraInformation.LongRangeCamera)
            {
                SendFaceMeasurement(measurementFace1Value1, measurementFace1Value2, measurementFace2Value1, measurementFace2Value2);
            }
            else
            {
                SendCameraMeasurement(cameraInfo, measurementFace1Value1, measurementFace1Value2, measurementFace2Value1, measurementFace2Value2);
            }
        }

        /// <summary>
        /// Reads back whether the laser pointer is on as the active target (as BuildTarget does),
        /// which limits the zoom steps of the cameras.
        /// </summary>
        internal void UpdateLaserPointerState()
        {
            GetActiveTargetResponse activeTargetResponse;
            SendRequestForResponse<GetActiveTargetResponse>(new GetActiveTargetRequest(), out activeTargetResponse);
            if (activeTargetResponse.CurrentTarget != ActiveTarget.DirectReflex)
            {
                angleState.IsLocked = false;
                return;
            }
            if (IsLaserOn())
            {
                GetDrTarget2Response laserResponse;
                SendRequestForResponse<GetDrTarget2Response>(new GetDrTarget2Request(), out laserResponse);
                angleState.IsLocked = laserResponse.DrTarget2.PowerMode != LaserPointerPowerMode.Standard;
                return;
            }
            GetDrTargetResponse drResponse;
            SendRequestForResponse<GetDrTargetResponse>(new GetDrTargetRequest(), out drResponse);
            angleState.IsLocked = drResponse.DrTarget.LaserPointer == LaserPointer.On;
        }

        /// <summary>
        /// Takes a still image with the capture parameters and returns it, rewound, with the
        /// settings it was taken with; the camera's own settings are restored afterwards.
        /// </summary>
        internal System.IO.Stream CaptureStillImage(ICaptureParameter[] captureParameters, CameraInformation cameraInfo, out CameraImageSettings imageSettings)
        {
            CameraController camera = GetCamera(cameraInfo);
            ImageSettings capture = BuildCaptureParameters(captureParameters, ToCameraSlot(cameraInfo));
            ImageSettings current = CreateCaptureParameters(cameraInfo);
            MemoryStream stream = new MemoryStream();
            BinaryWriter writer = new BinaryWriter(stream);
            string fileName;
            IRequestInfo requestInfo = camera.CaptureImage(capture, current, out imageSettings, out fileName, ref writer);
            if (!requestInfo.IsOk)
            {
                throw instrumentHost.MapToException(requestInfo.Status, requestInfo.ErrorInfo, Connection.RootCauses);
            }
            writer.Flush();
            stream.Position = 0;
            return stream;
        }

        // Panoramas of a polygon.
        internal void StartPolygonPanorama(IEnumerable<DualAxisValue> vertices, PanoramaResolution2 resolution, int overlap, ExposureMode exposureMode)
        {
            StartPanoramaPolygonalRequest request = new StartPanoramaPolygonalRequest(resolution, new TArray<DualAxisValue>(vertices.ToArray()), (TU8)overlap, exposureMode);
            activeModes.Clear();
            StartPanoramaPolygonalResponse response;
            SendRequestForResponse(request, out response);
            panoramaFileName = (string)response.PanoramaHeaderFileName;
        }

        internal Brimeto.Brasatec.Interfaces.Vision.Panorama.IPanoramaEstimate EstimatePolygonPanorama(IEnumerable<DualAxisValue> vertices, PanoramaResolution2 resolution, int overlap)
        {
            EstimatePanoramaPolygonalFrameRequest request = new EstimatePanoramaPolygonalFrameRequest(resolution, new TArray<DualAxisValue>(vertices.ToArray()), (TU8)overlap);
            EstimatePanoramaPolygonalFrameResponse response;
            SendRequestForResponse(request, out response);
            return CreatePanoramaEstimate((ushort)response.Estimation.ImagesCaptured, (ushort)response.Estimation.ImagesTotal, DateTime.Now, (int)response.Estimation.TimePredicted, instrumentHost.XnpConnection.UsesCirronet);
        }
    }
}
