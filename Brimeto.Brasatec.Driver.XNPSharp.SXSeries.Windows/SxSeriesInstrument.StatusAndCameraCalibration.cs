/*
 * Reconciles the driver's host interfaces with the state flags the instrument reports, reads
 * instrument status, and runs the camera and collimation calibration exchanges. ApplyState gets
 * one FlagSet from DetermineSupportedOverlays and pushes it to each interface the host provides.
 * When fromLinkDown is true it adopts the device's state; otherwise it sends halt and stop
 * requests for activities the flags show as running. Most other methods send one protocol request
 * and turn the response or awaited event into doubles, a Point2D or out values. The tilt getters
 * return values cached by the last ReadInstrumentStatus, and CalibrateCamera needs a video session
 * running on the requested camera.
 */
using System;
using System.Linq;
using Brimeto.Brasatec.Interfaces.Vision.Camera;
using Brimeto.Brasatec.Interfaces.Vision.Panorama;
using Brimeto.Brasatec.Interfaces.TotalStation.Observations;
using Brimeto.Brasatec.Interfaces.Scanner;
using Brimeto.Brasatec.Interfaces.Calibration;
using Brimeto.Xnp.Wrapper;
using Brimeto.Core.XnpProtocol;
using Brimeto.Core.SupervisorManagement;
using Brimeto.Types;

namespace DeviceMessages
{
    internal partial class SxSeriesInstrument : Brimeto.Brasatec.Driver.XNPCommon.WelvotroInstrument
    {
        /// <summary>
        /// With fromLinkDown true, local interfaces are updated to match the flags; with false, the
        /// instrument is told to stop activities. Tilt, tracking, scanner, panorama and focus are
        /// synced in both cases.
        /// </summary>
        internal void ApplyState(bool fromLinkDown)
        {
            // The flags are read once, so every branch below works from the same snapshot.
            FlagSet flags = this.DetermineSupportedOverlays();
            if (fromLinkDown)
            {
                // A status read happens here only when FourthFlag is clear; it refreshes the tilt
                // values cached in angleState.
                if (!flags.FourthFlag)
                    this.ReadInstrumentStatus();

                BrasatecTotalStationMeasurement measurement = instrumentHost.GetInterfaceInternal<BrasatecTotalStationMeasurement>();
                JoystickController joystick = instrumentHost.GetInterfaceInternal<JoystickController>();
                TurnToServo turnTo = instrumentHost.GetInterfaceInternal<TurnToServo>();
                SensorCalibrationAdapter calibration = instrumentHost.GetInterfaceInternal<SensorCalibrationAdapter>();
                BrasatecSearchAdapter search = instrumentHost.GetInterfaceInternal<BrasatecSearchAdapter>();

                // The measurement interface is touched only when the device reports no running
                // measurement and the local state is still the default value, so a local
                // measurement in any other state is left alone.
                if (measurement != null && !flags.MeasurementRunning && measurement.MeasurementState == default(MeasurementState))
                    measurement.UpdateMeasurementRunning(flags.MeasurementRunning);

                if (joystick != null)
                    joystick.UpdateTurningState(flags.JoystickRunning);

                if (turnTo != null)
                    turnTo.UpdateTurnToState(flags.TurnToRunning);

                // Each set calibration flag sends its own stop request before InjectStates runs,
                // so InjectStates sees the instrument after those stops.
                if (calibration != null)
                {
                    if (flags.TenthFlag)
                        this.ResetCalibration();
                    if (flags.EleventhFlag)
                        this.ClearAlignment();
                    if (flags.FourteenthFlag)
                        this.SyncCalibrationReset();

                    calibration.InjectStates();
                }

                if (search != null)
                    search.SyncSearchState(flags.SearchRunning);
            }
            else
            {
                // Without a link-down, running activities are ended on the device instead of being
                // mirrored; HaltAndWait is called only when the joystick flag is set.
                if (flags.JoystickRunning)
                    this.HaltAndWait();
                // StopMeasurement sends a StopPositioningRequest2.
                if (flags.TurnToRunning)
                    this.StopMeasurement();
                // StartMeasurement sends a StopInstrumentStatusRequest2.
                if (flags.FourthFlag)
                    this.StartMeasurement();
            }

            LevelTiltSensor tiltSensor = instrumentHost.GetInterfaceInternal<LevelTiltSensor>();
            if (tiltSensor != null)
                tiltSensor.SyncStreamingState(flags.TiltRunning);

            SensorTracker tracker = instrumentHost.GetInterfaceInternal<SensorTracker>();
            if (tracker != null)
                tracker.UpdateTrackingState(flags.TrackingRunning);

            CloudScanner scanner = instrumentHost.GetInterfaceInternal<CloudScanner>();
            if (scanner != null)
            {
                // If both the Scanning and ScanPaused flags are set, the scanner ends in Paused, because
                // that check comes second.
                if (flags.Scanning && scanner.ScanningState != ScanState.Scanning)
                    scanner.SetScanState(ScanState.Scanning);

                if (flags.ScanPaused && scanner.ScanningState != ScanState.Paused)
                    scanner.SetScanState(ScanState.Paused);

                // The device no longer scans but the local scanner still does. After a link-down,
                // the scan headers are read and the scan is reported as Interrupted; otherwise the
                // local state is only reset to its default value.
                if (!flags.Scanning && scanner.ScanningState == ScanState.Scanning)
                {
                    if (fromLinkDown)
                    {
                        this.ReadAllScanHeaders();
                        this.ReportScanError(null, ScanCompletionStatus.Interrupted);
                    }
                    else
                    {
                        scanner.SetScanState(default(ScanState));
                    }
                }
            }

            CameraLookup lookup = new CameraLookup();
            lookup.Cameras = instrumentHost.GetInterfaceInternal<CameraManager>();
            if (lookup.Cameras != null)
            {
                // Computes locally whether any available camera is panoramic and has a panorama
                // that reports ready; this is compared with the device's PanoramaRunning flag
                // below.
                bool panoramaRunning = lookup.Cameras.ListAvailableCameras()
                    .Select(lookup.ResolveCamera)
                    .Where(PanoramaCameraPredicates.Default.IsPanoramicCamera)
                    .Select(PanoramaCameraPredicates.Default.FetchPanorama)
                    .Any(PanoramaCameraPredicates.Default.IsPanoramaReady);

                // The device runs a panorama that the local side does not know about, so Running
                // is set using the default CameraInformation rather than a specific camera.
                if (flags.PanoramaRunning && !panoramaRunning)
                    lookup.Cameras.SetPanoramaState(default(CameraInformation), PanoramaState.Running);

                if (!flags.PanoramaRunning && panoramaRunning)
                {
                    // After a link-down, the stopped panorama's files are fetched and an error
                    // with no detail is reported; otherwise each panoramic camera's state is reset
                    // to the default value.
                    if (fromLinkDown)
                    {
                        this.RetrieveFiles();
                        this.ReportError(null);
                    }
                    else
                    {
                        foreach (CameraInformation camera in lookup.Cameras.ListAvailableCameras().Where(lookup.HasPanoramicFeature))
                            lookup.Cameras.SetPanoramaState(camera, default(PanoramaState));
                    }
                }
            }

            ServoFocusAdvancedDriver focusDriver = instrumentHost.GetInterfaceInternal<ServoFocusAdvancedDriver>();
            // Focus is set to not running on every call, whatever the flags say.
            if (focusDriver != null)
                focusDriver.SetFocusState(false);
        }

        /// <summary>
        /// Sends a single-shot status request and waits up to 5000 for the matching event, then
        /// caches the tilt values from it.
        /// </summary>
        internal void ReadInstrumentStatus()
        {
            StartInstrumentStatusRequest2 request = new StartInstrumentStatusRequest2
            {
                Mode = InstrumentStatusMode.SingleShot
            };
            StartInstrumentStatusResponse2 response;
            InstrumentStatusEvent2 statusEvent;
            IRequestInfo requestInfo = deviceHandler2.SendRequestAndWaitForFiEvent<StartInstrumentStatusResponse2, InstrumentStatusEvent2>(request, 5000, out response, out statusEvent);
            // A CapabilityError does not throw; every other failed status is mapped to an
            // exception together with the connection's root causes.
            if (!requestInfo.IsOk && requestInfo.Status != RequestStatus.CapabilityError)
                throw instrumentHost.MapToException(requestInfo.Status, requestInfo.ErrorInfo, Connection.RootCauses);

            this.ApplyInstrumentStatus(statusEvent);
        }

        internal void StartMeasurement()
        {
            this.SendRequest(new StopInstrumentStatusRequest2());
        }

        internal void StopMeasurement()
        {
            this.SendRequest(new StopPositioningRequest2());
        }

        internal void ResetInstrument2()
        {
            this.SendRequest(new StopMeasurementRequest2());
        }

        internal bool IsCameraAvailable()
        {
            return this.HasCapability(CapabilityId.Camera);
        }

        public DateTime GetSensorServiceTime()
        {
            DateTime result;
            // The helper writes its result to the out variable; a zero offset is passed, so no
            // time shift is added.
            Brimeto.Brasatec.Driver.SXSeries.Helper.SyncTimeToUtcDateTime(Connection.SensorServiceDate, TimeSpan.Zero, out result);
            return result;
        }

        public bool IsDistanceMeterReady()
        {
            return instrumentData.IsValid;
        }

        internal void GetCirronetConfig(out int channel, out int networkId)
        {
            // The connection method takes networkId before channel, so the arguments are passed in
            // that order.
            instrumentHost.XnpConnection.GetCirronetConfiguration(out networkId, out channel);
        }

        public void SetCirronetConfig(int channel, int networkId)
        {
            // The arguments are passed as networkId first, then channel, matching the connection's
            // order.
            instrumentHost.XnpConnection.SetCirronetConfiguration(networkId, channel);
        }

        public void SetPin(string pin)
        {
            instrumentHost.XnpConnection.SetPin(pin);
        }

        public void GetPinPuk(out string pin, out string puk)
        {
            instrumentHost.XnpConnection.GetPinPuk(out pin, out puk);
        }

        public PinPukStatus GetPinPukStatus()
        {
            return instrumentHost.XnpConnection.GetPinPukStatus();
        }

        internal bool HasLaserPointer()
        {
            return this.HasCapability(CapabilityId.LaserPointer);
        }

        public double GetTiltX()
        {
            // Returns the value cached by ApplyInstrumentStatus; it is only as fresh as the last
            // ReadInstrumentStatus.
            return angleState.Offset1;
        }

        public double GetTiltY()
        {
            return angleState.Offset2;
        }

        /// <summary>
        /// The raw fields are cast to 16-bit integers and divided by 10. Offset1 is read as
        /// unsigned, so a raw 1013 gives 101.3. Offset2 is read as signed, so a raw -25 gives -2.5.
        /// </summary>
        private void ApplyInstrumentStatus(InstrumentStatusEvent2 instrumentStatusEvent)
        {
            angleState.Offset1 = (ushort)instrumentStatusEvent.AirPressure / 10d;
            angleState.Offset2 = (short)instrumentStatusEvent.Temperature / 10d;
        }

        public double GetHorizontalAngleOffset()
        {
            GetHorizontalCircleAdjustResponse2 response;
            this.SendRequestForResponse<GetHorizontalCircleAdjustResponse2>(new GetHorizontalCircleAdjustRequest2(), out response);
            // The response value is cast from the protocol's angle type to a double.
            return (double)response.HaDeltaRadians;
        }

        public void SetHorizontalAngleOffset(double haOffset)
        {
            // The offset is converted to the protocol's TD64 type before it is sent.
            this.SendRequest(new SetHorizontalCircleAdjustRequest2((TD64)haOffset));
        }

        internal void RequestSensorWarmup()
        {
            TiltCalibrationCompleteEvent2 completeEvent;
            // Sends a tilt offset calibration with the Standard point count and blocks for up to
            // 120000 until the completion event arrives; the event itself is discarded.
            this.SendRequestAndAwaitEvent<TiltCalibrationCompleteEvent2>(new CalibrateTiltOffsetRequest2(CalibrationPointCount.Standard), 120000, out completeEvent);
        }

        internal void ResetCalibration()
        {
            this.SendRequest(new StopTiltCalibrationRequest2());
        }

        internal void GetAngularError(out Point2D error)
        {
            GetTrackerCollimationErrorResponse response;
            this.SendRequestForResponse<GetTrackerCollimationErrorResponse>(new GetTrackerCollimationErrorRequest(), out response);
            // Both components come from the tracker collimation response and are copied into the
            // out Point2D.
            error.X = (double)response.Error.HorizontalAngle;
            error.Y = (double)response.Error.VerticalAngle;
        }

        internal TrackerCollimationErrorCalcCompleteEvent GetInstrumentInfo()
        {
            TrackerCollimationErrorCalcCompleteEvent completeEvent;
            // Starts the tracker collimation error calculation and waits up to 30000 for its
            // completion event, which is returned to the caller.
            this.SendRequestAndAwaitEvent<TrackerCollimationErrorCalcCompleteEvent>(new CalculateTrackerCollimationErrorRequest(), 30000, out completeEvent);
            return completeEvent;
        }

        internal void ClearAlignment()
        {
            this.SendRequest(new StopTrackerCollimationErrorCalcRequest());
        }

        internal void SetTargetOffset(AnglePair error)
        {
            this.SendRequest(new SetTrackerCollimationErrorRequest(error));
        }

        internal void ClearTargetOffset()
        {
            // Sends a collimation error of zero for both angles.
            SetTrackerCollimationErrorRequest request = new SetTrackerCollimationErrorRequest
            {
                Error = new AnglePair((TD64)0d, (TD64)0d)
            };
            this.SendRequest(request);
        }

        internal bool IsAnyCameraAvailable()
        {
            // True if any one of the four camera capabilities is present; the checks stop at the
            // first match.
            return this.HasCapability(CapabilityId.TelescopeCamera)
                || this.HasCapability(CapabilityId.PrimaryCamera)
                || this.HasCapability(CapabilityId.OverviewCamera)
                || this.HasCapability(CapabilityId.PlummetCamera);
        }

        internal bool IsCameraSupported(CameraInformation cameraInfo)
        {
            // Maps each camera to its capability flag; any camera outside the four listed returns
            // false.
            switch (cameraInfo)
            {
                case CameraInformation.Overview:
                    return this.HasCapability(CapabilityId.OverviewCamera);
                case CameraInformation.Primary:
                    return this.HasCapability(CapabilityId.PrimaryCamera);
                case CameraInformation.Telescope:
                    return this.HasCapability(CapabilityId.TelescopeCamera);
                case CameraInformation.Plummet:
                    return this.HasCapability(CapabilityId.PlummetCamera);
                default:
                    return false;
            }
        }

        internal void CalibrateCamera(CameraInformation cameraInfo, out double measurementFace1Value1, out double measurementFace1Value2, out double measurementFace2Value1, out double measurementFace2Value2, bool ignorWarning, double? requiredDistance = null)
        {
            // A video session must exist, and its extrinsic camera must be the requested one,
            // before any measurement points are requested.
            if (currentSession == null)
                throw new CalibrationException("Video is not running.");

            Sensor runningSensor = currentSession.CameraProperties.Extrinsic.CameraId;
            Sensor requestedSensor = ToCameraSlot(cameraInfo);
            if (runningSensor != requestedSensor)
                throw new CalibrationException("Video is running with different camera.");

            // The distance check runs only when a required distance is given and warnings are not
            // ignored. A non-zero distortion status means no valid video distance, which throws.
            if (requiredDistance.HasValue && !ignorWarning)
            {
                if (currentSession.DistortionData.Status != 0)
                    throw new CalibrationException("Video distance measurement is required.");

                // The raw slope distance is divided by 100000; for example 250000 gives 2.5. If
                // that is below requiredDistance, the position exception is thrown.
                double distance = (int)currentSession.DistortionData.SlopeDistance / 100000d;
                if (distance < requiredDistance)
                    throw new InvalidCalibrationPositionException(0d, distance, false, true, false, false, false);
            }

            // The plummet camera returns pixel coordinates for both faces, while every other
            // camera returns horizontal and vertical angles for the same four out values.
            if (cameraInfo == CameraInformation.Plummet)
            {
                this.GetPixelPositions(out measurementFace1Value1, out measurementFace1Value2, out measurementFace2Value1, out measurementFace2Value2);
                return;
            }

            this.GetAngularPositions(cameraInfo, out measurementFace1Value1, out measurementFace1Value2, out measurementFace2Value1, out measurementFace2Value2);
        }

        private void GetPixelPositions(out double pixelXF1, out double pixelYF1, out double pixelXF2, out double pixelYF2)
        {
            // WaitForCompletion is called first whenever IsQuarterTurn is false, before the
            // rotation-center measurement is requested.
            if (!this.IsQuarterTurn())
                this.WaitForCompletion();

            GetRotationCenterMeasurementPointsRequest request = new GetRotationCenterMeasurementPointsRequest
            {
                Camera = Sensor.Tilt
            };
            RotationCenterMeasurementCompleteEvent completeEvent;
            // Blocks for up to 90000 for the two-face measurement event, then copies face 1 and
            // face 2 pixel positions into the outs.
            this.SendRequestAndAwaitEvent<RotationCenterMeasurementCompleteEvent>(request, 90000, out completeEvent);
            pixelXF1 = (double)completeEvent.FirstMeasurement.PixelX;
            pixelYF1 = (double)completeEvent.FirstMeasurement.PixelY;
            pixelXF2 = (double)completeEvent.SecondMeasurement.PixelX;
            pixelYF2 = (double)completeEvent.SecondMeasurement.PixelY;
        }

        private void GetAngularPositions(CameraInformation cameraInfo, out double haFace1, out double vaFace1, out double haFace2, out double vaFace2)
        {
            GetCollimationMeasurementPoints2Request request = new GetCollimationMeasurementPoints2Request
            {
                Camera = ToCameraSlot(cameraInfo)
            };
            CollimationMeasurementCompleteEvent completeEvent;
            // Blocks for up to 90000; the first measurement gives face 1 angles and the second
            // gives face 2 angles.
            this.SendRequestAndAwaitEvent<CollimationMeasurementCompleteEvent>(request, 90000, out completeEvent);
            haFace1 = (double)completeEvent.FirstMeasurement.Horizontal;
            vaFace1 = (double)completeEvent.FirstMeasurement.Vertical;
            haFace2 = (double)completeEvent.SecondMeasurement.Horizontal;
            vaFace2 = (double)completeEvent.SecondMeasurement.Vertical;
        }

        internal void SyncCalibrationReset()
        {
            StopCollimationMeasurementPointsRequest request = new StopCollimationMeasurementPointsRequest();
            StopCollimationMeasurementPointsResponse response;
            // Waits for the stop response, which is then discarded.
            this.SendRequestForResponse<StopCollimationMeasurementPointsResponse>(request, out response);
        }

        /// <summary>
        /// Turns a pixel offset into angles with atan(offset / |principalDistance|). The sign of
        /// the principal distance is ignored. For example, column 100 and distance 1000 give
        /// atan(0.1), about 0.0997.
        /// </summary>
        private void ComputeAngles(short column, short row, double principalDistance, out Point2D error)
        {
            error.X = Math.Atan(column / Math.Abs(principalDistance));
            error.Y = Math.Atan(row / Math.Abs(principalDistance));
        }

        internal void GetCameraAngles(CameraInformation cameraInfo, double principalDistance, out Point2D error)
        {
            // The plummet camera has no stored angle, so its column and row correction is read and
            // converted through ComputeAngles. Other cameras read their angles directly.
            if (cameraInfo == CameraInformation.Plummet)
            {
                short column;
                short row;
                this.ReadPixelOffset(out column, out row);
                this.ComputeAngles(column, row, principalDistance, out error);
                return;
            }

            this.ReadCameraAngles(cameraInfo, out error);
        }

        private void ReadPixelOffset(out short column, out short row)
        {
            GetUserCorrectionOfPlummetRotationCenterVgaRequest request = new GetUserCorrectionOfPlummetRotationCenterVgaRequest();
            GetUserCorrectionOfPlummetRotationCenterVgaResponse response;
            // This request goes through deviceHandler, and any failed status is mapped to an
            // exception.
            IRequestInfo requestInfo = deviceHandler.SendRequest<GetUserCorrectionOfPlummetRotationCenterVgaResponse>(request, out response);
            if (!requestInfo.IsOk)
                throw instrumentHost.MapToException(requestInfo.Status, requestInfo.ErrorInfo, Connection.RootCauses);

            column = (short)response.Column;
            row = (short)response.Row;
        }

        private void ReadCameraAngles(CameraInformation cameraInfo, out Point2D error)
        {
            CollimationCalibrationRequest request = new CollimationCalibrationRequest();
            request.CameraId = ToCameraSlot(cameraInfo);
            CollimationCalibrationResponse response;
            // Unlike the plummet path, this request goes through arr, and the response angles are
            // copied into the Point2D without conversion.
            IRequestInfo requestInfo = arr.SendRequest<CollimationCalibrationResponse>(request, out response);
            if (!requestInfo.IsOk)
                throw instrumentHost.MapToException(requestInfo.Status, requestInfo.ErrorInfo, Connection.RootCauses);

            error.X = (double)response.HorizontalAngle;
            error.Y = (double)response.VerticalAngle;
        }
    }
}
