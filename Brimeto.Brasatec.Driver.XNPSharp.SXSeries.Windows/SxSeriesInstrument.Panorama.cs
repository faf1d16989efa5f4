/*
 * Manages camera setup, capture settings, status lights, and panorama and scan requests for the
 * instrument. Each camera's zoom levels are stored in cameraModeMap when it is registered, and
 * GetCameraValues reads them from there. Captured frames pass through captureQueue to
 * OnCaptureWorkCompleted, which hands them to the host's CameraManager. Panorama update events
 * pass through eventQueue to ProcessPanoramaFiles, which downloads each image once and records its
 * number in activeModes. StartPanorama clears activeModes, and when the panorama completes,
 * VerifyImageCount compares the count with the device's and re-lists the panorama directory to
 * fetch any missing images.
 */
namespace DeviceMessages
{
    using System;
    using System.Collections.Generic;
    using System.IO;
    using System.Linq;
    using System.Threading;
    using Brimeto.Core.FileTransfer;
    using Brimeto.Brasatec;
    using Brimeto.Brasatec.Driver.XNPCommon;
    using Brimeto.Brasatec.Interfaces.Scanner;
    using Brimeto.Brasatec.Interfaces.Utilities.Frame;
    using Brimeto.Brasatec.Interfaces.Utilities.Time;
    using Brimeto.Brasatec.Interfaces.Utilities.Types;
    using Brimeto.Brasatec.Interfaces.Vision.Camera;
    using Brimeto.Brasatec.Interfaces.Vision.CaptureParameter;
    using Brimeto.Brasatec.Interfaces.Vision.Image;
    using Brimeto.Types;
    using ConnectionState = Brimeto.Brasatec.Connection.ConnectionState;

    //camera controls and panorama code
    internal partial class SxSeriesInstrument : WelvotroInstrument
    {
        //Camera manager
        //initialize camera manager objects
        internal void RegisterCamera(CameraInformation cameraInfo)
        {
            // Registration runs once per camera, so a repeat call leaves the zoom levels already
            // stored.
            if (cameraModeMap.ContainsKey(cameraInfo))
            {
                return;
            }

            CameraController camera = GetCamera(cameraInfo);
            Sensor cameraId = ToCameraSlot(cameraInfo);
            Dictionary<int, CameraController.ZoomLevel> zoomLevels = new Dictionary<int, CameraController.ZoomLevel>();
            // Zoom levels are read from the device only when it reports the capability; the final
            // argument is true only for the wide-angle camera.
            if (IsCapabilitySupported(CapabilityId.ZoomLevels))
            {
                zoomLevels = camera.ReadZoomLevels(cameraId, cameraInfo == CameraInformation.CameraWideAngleUpLow);
            }
            // This also covers the case where the capability is missing and the dictionary stays
            // empty.
            if (zoomLevels.Count == 0)
            { //nothing was returned, so reset to defaults based off camera
                zoomLevels = camera.GetDefaultZoomLevels(cameraId);
            }
            cameraModeMap.Add(cameraInfo, zoomLevels);

            OnCameraRegistered(cameraInfo);
        }

        private void OnCameraRegistered(CameraInformation cameraInfo)
        {
        }

        internal double[] GetCameraValues(CameraInformation cameraInfo)
        {
            // A camera with no zoom entries still reports a single factor of 1, so callers always
            // get at least one value.
            if (cameraModeMap[cameraInfo].Count == 0)
            {
                return new double[] { 1 };
            }
            // Projects the stored zoom levels to their zoom factors as doubles, in the
            // dictionary's enumeration order.
            return cameraModeMap[cameraInfo].Select(x => (double)x.Value.ZoomFactor).ToArray();
        }

        /// <summary>
        /// Turns the caller's capture parameters into device image settings. It takes at most one
        /// parameter of each kind and uses defaults for any kind that is missing.
        /// </summary>
        private ImageSettings BuildCaptureParameters(ICaptureParameter[] captureParameters, Sensor cameraId)
        {
            ImageSettings commandCaptureParameters = new ImageSettings(cameraId);
            // SingleOrDefault throws if two brightness parameters are passed, and gives null if
            // there are none.
            ICaptureParameterBrightness brightness = captureParameters.OfType<ICaptureParameterBrightness>().SingleOrDefault();
            commandCaptureParameters.Brightness = brightness == null ? (TS16)(short)0 : (TS16)(short)brightness.Brightness;
            // The device value is twice the requested brightness: a brightness of 10 is sent as
            // 20, and a missing brightness stays 0.
            commandCaptureParameters.Brightness = (TS16)(short)((short)commandCaptureParameters.Brightness * 2);

            ICaptureParameterSharpness sharpness = captureParameters.OfType<ICaptureParameterSharpness>().SingleOrDefault();
            commandCaptureParameters.Sharpness = sharpness == null ? (TU16)0 : (TU16)(ushort)sharpness.SharpnessModifier;

            ICaptureParameterWhiteBalance whiteBalance = captureParameters.OfType<ICaptureParameterWhiteBalance>().SingleOrDefault();
            // Auto white balance is the default when no white-balance parameter is given.
            commandCaptureParameters.Mode = whiteBalance == null ? ToWhiteBalanceMode(WhiteBalanceType.Auto) : ToWhiteBalanceMode(whiteBalance.WhiteBalanceType);

            return commandCaptureParameters;
        }

        /// <summary>
        /// Builds the settings from the values stored in cameraBuffers, so the camera must already
        /// have an entry there.
        /// </summary>
        private ImageSettings CreateCaptureParameters(CameraInformation cameraInfo)
        {
            // Unlike BuildCaptureParameters, the stored brightness goes into the settings without
            // being doubled.
            return new ImageSettings(ToCameraSlot(cameraInfo))
            {
                Brightness = (TS16)(short)cameraBuffers[cameraInfo].Low,
                Sharpness = (TU16)(ushort)cameraBuffers[cameraInfo].High,
                Mode = ToWhiteBalanceMode(cameraBuffers[cameraInfo].BalanceType)
            };
        }

        //Photo and Panorama
        private static Phase ToWhiteBalanceMode(WhiteBalanceType whiteBalance)
        {
            // Maps each supported white-balance type to a device phase; any other type throws
            // ArgumentException.
            switch (whiteBalance)
            {
                case WhiteBalanceType.Auto:
                    return Phase.Phase1;
                case WhiteBalanceType.Cloud:
                    return Phase.Phase2;
                case WhiteBalanceType.SemiCloud:
                    return Phase.Phase3;
                case WhiteBalanceType.Clear:
                    return Phase.Phase4;
                default:
                    throw new ArgumentException("Unsupported white balance type.");
            }
        }

        /// <summary>
        /// With no zoom parameter the step defaults to 1.
        /// </summary>
        private static int GetZoomStep(ICaptureParameterVideoDigitalZoom zoomParam)
        {
            int zoomStep = 1;
            if (zoomParam != null)
            {
                zoomStep = zoomParam.ZoomStep;
            }
            return zoomStep;
        }

        /// <summary>
        /// Runs for each frame that captureQueue processes. It turns the sensor the frame came from
        /// into the matching camera and hands the frame to CameraManager.
        /// </summary>
        private void OnCaptureWorkCompleted(object sender, ProcessingQueueEventArgs<FrameReceivedEventArgs> args)
        {
            // Frames that finish after the connection is lost are dropped.
            if (instrumentHost.ConnectionState != ConnectionState.Connected)
            {
                return;
            }

            CameraInformation cameraInfo = default(CameraInformation);
            switch (args.Work.Target)
            {
                case Sensor.Camera:
                    cameraInfo = CameraInformation.CameraPrimary;
                    break;
                case Sensor.Laser:
                    cameraInfo = CameraInformation.CameraOverview;
                    break;
                case Sensor.Compass:
                    cameraInfo = CameraInformation.CameraTelescope;
                    break;
                case Sensor.Temperature:
                    // The Temperature sensor stands for the wide-angle camera only when the work
                    // item's UseLaserPointer is set; otherwise the camera stays the enum default.
                    cameraInfo = args.Work.UseLaserPointer ? CameraInformation.CameraWideAngleUpLow : default(CameraInformation);
                    break;
                case Sensor.Tilt:
                    cameraInfo = CameraInformation.CameraPlummet;
                    break;
            }

            // Stored before the frame is handed on, so currentSession holds the properties of the
            // latest frame that was processed.
            currentSession = args.Work.ImageProps;
            // cameraBuffers must contain the resolved camera, including the default value when no
            // case matched.
            instrumentHost.GetInterfaceInternal<CameraManager>().SetImage(cameraInfo, args.Work.Frame, args.Work.ImageProps, cameraBuffers[cameraInfo].BalanceType);
        }

        private void OnCaptureQueueException(object sender, ProcessingQueueExceptionEventArgs<FrameReceivedEventArgs> args)
        {
        }

        /// <summary>
        /// Frames are only queued here, so the event handler returns at once and the processing
        /// happens on the queue's worker.
        /// </summary>
        private void EnqueueCaptureItem(object sender, FrameReceivedEventArgs e)
        {
            captureQueue.QueueForWork(e);
        }

        private void OnPanoramaQueueException(object sender, ProcessingQueueExceptionEventArgs<PanoramaUpdateEvent> args)
        {
        }

        /// <summary>
        /// Processes one panorama update from eventQueue. It waits for a connection, applies the
        /// update, downloads the image file, and forwards the image unless that image number has
        /// already been handled.
        /// </summary>
        private void ProcessPanoramaFiles(object sender, ProcessingQueueEventArgs<PanoramaUpdateEvent> args)
        {
            // The handle is only used as a one-second wait between connection checks.
            ManualResetEvent waitHandle = new ManualResetEvent(false);
            while (!Connection.IsConnected)
            {
                waitHandle.WaitOne(1000);
                // Stops waiting and drops the update once the host reports Disconnected; other
                // non-connected states keep it polling.
                if (instrumentHost.ConnectionState == ConnectionState.Disconnected)
                {
                    return;
                }
            }

            CameraManager cameraManager = instrumentHost.GetInterfaceInternal<CameraManager>();
            // The update is applied and the file is read before the duplicate check, so both
            // happen even for an image that was already received.
            cameraManager.ApplyUpdate(args.Work);
            Stream stream = ReadDeviceFile(args.Work.FileArea, (string)args.Work.ImageFileName);
            // activeModes holds the numbers of images already delivered, so an image number that
            // arrives twice is forwarded only once.
            if (activeModes.Contains((ushort)args.Work.Estimation.ImagesCaptured))
            {
                return;
            }
            cameraManager.ApplyUpdateFromStream(args.Work, stream);
            activeModes.Add((ushort)args.Work.Estimation.ImagesCaptured);
        }

        internal bool SupportsCameraSettings()
        {
            return IsCapabilitySupported(CapabilityId.CameraSettings);
        }

        //status lights
        /// <summary>
        /// Gets the device status light value from the interface status light state.
        /// </summary>
        /// <param name="state">The interface status light state.</param>
        /// <returns>The device status light value.</returns>
        private static Step ToStatusLightColor(Brimeto.Brasatec.Interfaces.StatusLight.StatusLightState state)
        {
            switch (state)
            {
                case Brimeto.Brasatec.Interfaces.StatusLight.StatusLightState.Off:
                    return Step.Step2;
                case Brimeto.Brasatec.Interfaces.StatusLight.StatusLightState.OnBlinking:
                    return Step.Step1;
                case Brimeto.Brasatec.Interfaces.StatusLight.StatusLightState.OnSolid:
                    return Step.Step3;
                default:
                    throw new ArgumentOutOfRangeException("Unsupported status light state.");
            }
        }

        /// <summary>
        /// Sets the status light state.
        /// </summary>
        /// <param name="state">The state.</param>
        public void SetStatusLight(Brimeto.Brasatec.Interfaces.StatusLight.StatusLightState state)
        {
            // The two further arguments are passed as fixed values, false and 1, for every light
            // state.
            PrimarySession.SetTargetIllumination(ToStatusLightColor(state), false, 1);
        }

        internal bool SupportsExposureControl()
        {
            return IsCapabilitySupported(CapabilityId.ExposureControl);
        }

        //panorama functions
        internal void StartPanorama(DualAxisValue topLeft, DualAxisValue bottomRight, PanoramaResolution2 resolution, int overlap, ExposureMode exposureMode)
        {
            // When the left edge is at a larger angle than the right edge, the span is treated as
            // wrapping through zero. For example, 5.5 to 0.5 radians becomes 5.5 to 6.78, so the
            // right edge is greater.
            if ((double)topLeft.Horizontal > (double)bottomRight.Horizontal)
            {
                bottomRight.Horizontal = (TD64)((double)bottomRight.Horizontal + 2 * Math.PI);
            }
            StartPanoramaRectangularRequest request = new StartPanoramaRectangularRequest(resolution, topLeft, bottomRight, (TU8)overlap, exposureMode);
            // The set of received image numbers is cleared before the request is sent, so updates
            // for the new panorama are counted from zero.
            activeModes.Clear();
            StartPanoramaRectangularResponse response;
            SendRequestForResponse(request, out response);
            // The header file name is kept so RetrieveFiles can later list this panorama's images.
            panoramaFileName = (string)response.PanoramaHeaderFileName;
        }

        internal void CancelPanorama()
        {
            SendRequest(new StopPanoramaRequest());
            // Drops pending panorama updates after the stop request has been sent.
            eventQueue.ClearWorkItems();
        }

        private void ReportError(BrasatecException exception)
        {
            instrumentHost.GetInterfaceInternal<CameraManager>().HandleError(exception);
        }

        private void EnqueuePanoramaUpdate(PanoramaUpdateEvent panoramaUpdateEvent)
        {
            eventQueue.QueueForWork(panoramaUpdateEvent);
        }

        private void OnPanoramaComplete(PanoramaCompleteEvent panoramaCompleteEvent)
        {
            // VerifyImageCount runs only when WaitForIdle returns true, that is, once the queued
            // updates have been processed.
            bool idle = eventQueue.WaitForIdle();
            if (idle)
            {
                VerifyImageCount((int)panoramaCompleteEvent.ImageNumber);
            }
            // ReportError(null) runs whether or not the count was verified.
            ReportError(null);
        }

        internal Brimeto.Brasatec.Interfaces.Vision.Panorama.IPanoramaEstimate EstimatePanorama(DualAxisValue topLeft, DualAxisValue bottomRight, PanoramaResolution2 resolution, int overlap)
        {
            // Applies the same wrap-around adjustment as StartPanorama.
            if ((double)topLeft.Horizontal > (double)bottomRight.Horizontal)
            {
                bottomRight.Horizontal = (TD64)((double)bottomRight.Horizontal + 2 * Math.PI);
            }
            EstimatePanoramaRectangularFrameRequest panoramaEstimateRequest = new EstimatePanoramaRectangularFrameRequest(resolution, topLeft, bottomRight, (TU8)overlap);
            SendRequest(panoramaEstimateRequest);
            EstimatePanoramaRectangularFrameResponse panoramaEstimateResponse;
            SendRequestForResponse(panoramaEstimateRequest, out panoramaEstimateResponse);
            // The start time is taken as now, so the elapsed time is about zero and the remaining
            // time about equals the predicted time.
            return CreatePanoramaEstimate((ushort)panoramaEstimateResponse.Estimation.ImagesCaptured, (ushort)panoramaEstimateResponse.Estimation.ImagesTotal, DateTime.Now, (int)panoramaEstimateResponse.Estimation.TimePredicted, instrumentHost.XnpConnection.UsesCirronet);
        }

        /// <summary>
        /// Builds a progress estimate from the image counts and the predicted duration in
        /// milliseconds.
        /// </summary>
        internal static Brimeto.Brasatec.DriverCommon.Interfaces.Vision.Panorama.PanoramaEstimate CreatePanoramaEstimate(int imagesDone, int imagesTotal, DateTime startTime, int msPredicted, bool connectionViaRadio)
        {
            TimeSpan time = DateTime.Now.Subtract(startTime);
            int msElapsed = (int)time.TotalMilliseconds;
            // A radio link adds one second per image. For example, 20 images with 30000 ms
            // predicted give 50000 ms in total.
            if (connectionViaRadio)
            {
                msPredicted += imagesTotal * 1000;
            }
            // Remaining time is the predicted total minus the elapsed time, and it becomes
            // negative once the elapsed time passes the prediction.
            ITimeEstimate timeEstimate = new TimeEstimate(TimeSpan.FromMilliseconds(msElapsed),
                                                          TimeSpan.FromMilliseconds(msPredicted) - TimeSpan.FromMilliseconds(msElapsed),
                                                          TimeSpan.FromMilliseconds(msPredicted));
            return new Brimeto.Brasatec.DriverCommon.Interfaces.Vision.Panorama.PanoramaEstimate(imagesDone, imagesTotal, timeEstimate);
        }

        private void VerifyImageCount(int expectedCount)
        {
            // A difference between the count received and the count the device reports hands
            // RetrieveFiles to the host's RetryRecover with a value of 3.
            if (activeModes.Count() != expectedCount)
            {
                instrumentHost.RetryRecover(3, RetrieveFiles);
            }
        }

        /// <summary>
        /// Lists every image of the current panorama on the device and downloads only those whose
        /// numbers are not yet in activeModes.
        /// </summary>
        private bool RetrieveFiles()
        {
            IEnumerable<PanoramaImageInfo> images = ListPanoramaFiles("Xnp_0206", FileArea.Panorama, panoramaFileName);
            CameraManager cameraManager = instrumentHost.GetInterfaceInternal<CameraManager>();
            foreach (PanoramaImageInfo image in images)
            {
                if (activeModes.Contains((ushort)image.ImageNumber))
                {
                    continue;
                }
                Stream stream = ReadDeviceFile(image.FileArea, (string)image.ImageFileName);
                // The event is built from the listing with an empty progress value, because this
                // path has no capture progress from the device.
                PanoramaUpdateEvent panoramaUpdateEvent = new PanoramaUpdateEvent
                {
                    ImageFileName = image.ImageFileName,
                    FileArea = image.FileArea,
                    ImageProperties = image.ImageProperties,
                    Estimation = new CaptureProgressValue()
                };
                cameraManager.ApplyUpdateFromStream(panoramaUpdateEvent, stream);
                activeModes.Add((ushort)image.ImageNumber);
            }
            // Returns true in every case, once all the listed images have been handled.
            return true;
        }

        private IEnumerable<PanoramaImageInfo> ListPanoramaFiles(string version, FileArea area, string fileName)
        {
            PanoramaImageList imageList = new PanoramaImageList();
            // The helper fills imageList from the directory listing of the given file area and the
            // panorama header name.
            ListPanoramaImagesFromDirectory(imageList, version, area, fileName);
            return imageList.Images;
        }

        internal bool SupportsNavigation()
        {
            return IsCapabilitySupported(CapabilityId.Navigation);
        }

        /// <summary>
        /// Builds a scan request that matches the frame type and turns its predicted duration and
        /// point count into an estimate.
        /// </summary>
        internal Brimeto.Brasatec.Interfaces.Scanner.IScanEstimate EstimateScan(IFrame frame, IScanResolution resolution)
        {
            ScanProgress scanProgress;
            switch (frame.FrameType)
            {
                case FrameType.Polygonal:
                    scanProgress = CreatePolygonalScanRequest((IFramePolygonal)frame, resolution);
                    break;
                case FrameType.SolidAngle:
                    scanProgress = CreateSolidAngleScanRequest((IFramePolygonal)frame, resolution);
                    break;
                case FrameType.Rectangular:
                case FrameType.Cylindrical:
                case FrameType.Elliptical:
                case FrameType.Spherical:
                case FrameType.SolidAngle - 3:
                    scanProgress = CreateRectangularScanRequest(frame, resolution);
                    break;
                // Any frame type not listed here throws instead of returning an estimate.
                default:
                    throw new Exception("Invalid FrameType for estimation.");
            }
            // The predicted point count and duration come straight from the device's scan progress
            // reply.
            int numberOfPoints = (int)scanProgress.PredictedPoints;
            return new Brimeto.Brasatec.DriverCommon.Interfaces.Scanner.ScanEstimate(TimeSpan.FromMilliseconds((int)scanProgress.PredictedDuration), numberOfPoints);
        }
    }
}
