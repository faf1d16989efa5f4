/*
 * Drives a device camera through an XNP device handler. It sends request/response messages for
 * zoom tables, intrinsics, focus, exposure, illumination and still captures, and runs a video loop
 * that turns frame events into ImageCaptured events. Video is a pull stream: StartVideo launches a
 * long-running worker, sends the start request, passes on the first image and asks for frames.
 * While the worker runs, each frame event from the handler is queued and signalled to the worker,
 * which reassembles fragments, raises ImageCaptured and requests the next frame. A manual reset
 * event gates every frame request, so CaptureImage and Zoom can hold the stream while they talk to
 * the camera. StopVideo and Dispose end the worker by clearing its run flag, waking it and waiting
 * for its idle signal.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Threading;
using System.Threading.Tasks;
using Brimeto.Core.FileTransfer;
using Brimeto.Core.XnpProtocol;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Types;
using Brimeto.Types.Devices;
using Brimeto.Xnp.Common.HelpClasses;
using Brimeto.Xnp.Wrapper;

namespace DeviceMessages
{
    internal partial class CameraController : IDisposable
    {
        #region Fields
        /// <summary>
        /// Carries every request, frame request, file transfer and completion wait; the constructor
        /// subscribes to its FiEvent so frame and focus events reach OnXnpFiEvent.
        /// </summary>
        private readonly IXnpDeviceHandler mXnpDeviceHandler;
        /// <summary>
        /// Filled with VideoFrameEvent2 objects by OnXnpFiEvent on the handler's side and drained
        /// by the video worker, so it is shared between two threads.
        /// </summary>
        private readonly SynchronizedQueue mVideoFiEvents;
        /// <summary>
        /// Converts a request's DefaultTimeOut into the millisecond wait used by FocusAbs and
        /// StepperMoveToPos; for example, a DefaultTimeOut of 5 gives 5000 ms.
        /// </summary>
        protected const int TimeoutMs = 1000;
        /// <summary>
        /// Post-incremented into every IssueVideoFrame3Event and never reset, so each frame request
        /// carries a new sequence id.
        /// </summary>
        private int mIssueFrameId;
        /// <summary>
        /// Sensor of the running stream: StartVideo sets it and StopVideo resets it to Sensor.None.
        /// The worker's timeout path and IsReadyForCapture read it.
        /// </summary>
        private Sensor mActiveMode;
        /// <summary>
        /// Holds the task that runs VideoThread; shutdown is coordinated through mVideoOn and
        /// mVideoThreadIdle, not through this task.
        /// </summary>
        private Task mVideoWorkThread;
        /// <summary>
        /// Run flag of the worker: the worker sets it when it starts and StopVideoThread clears it.
        /// OnXnpFiEvent drops frame events while it is false.
        /// </summary>
        private bool mVideoOn;
        private bool mUseLaserCamera;
        private int mZoomPos;
        /// <summary>
        /// Collects the fragments of the current multi-fragment frame. It stays null until a first
        /// fragment arrives, and each fragment number 1 replaces it.
        /// </summary>
        private MemoryStream mFragmentedFrame = null;
        /// <summary>
        /// Auto-reset signal that wakes the worker, set for every queued frame event and once more
        /// on stop.
        /// </summary>
        private AutoResetEvent mVideoException = new AutoResetEvent(false);
        /// <summary>
        /// Gate for every RequestFrame call; it starts signalled, Reset makes frame requests block
        /// and Set releases them.
        /// </summary>
        private ManualResetEvent mVideoError = new ManualResetEvent(true);
        /// <summary>
        /// Set by the worker as it exits; StopVideoThread blocks on it so a stop returns only after
        /// the loop has ended.
        /// </summary>
        private AutoResetEvent mVideoThreadIdle = new AutoResetEvent(false);
        /// <summary>
        /// When true, the next frame request asks for compression (intra frame); HandleFrame clears
        /// it after the next delivered frame.
        /// </summary>
        private bool mForceIntraFrame;
        /// <summary>
        /// Number of the last frame event dequeued; RequestFrame takes it modulo fragmentsPerFrame
        /// to decide when to force an intra frame.
        /// </summary>
        private TU32 mLast_FrameNbr = 0;
        /// <summary>
        /// Last frame number seen, used only for sequence-gap logging; 0 means no frame yet, which
        /// skips the checks.
        /// </summary>
        private int mSyncCounter = 0;
        /// <summary>
        /// Quality byte sent with every frame request, default 50; it is cast to TU8 when the
        /// request is built.
        /// </summary>
        private int mVideoQuality = 50;
        /// <summary>
        /// Period of forced intra requests: with 30, a last frame number of 0, 30 or 60 enables
        /// compression on the next request.
        /// </summary>
        protected int fragmentsPerFrame = 30;
        /// <summary>
        /// Used in this class only for its ErrorLog method.
        /// </summary>
        private readonly InstrumentSensor sensor;
        private bool mIsStreaming;
        /// <summary>
        /// Loop flag of the flashing task; the task sets it and SetTargetIllumination clears it to
        /// stop the task.
        /// </summary>
        private bool mFrequencyFlashRunning;
        private Task mFrequencyFlashtask;
        #endregion

        /// <summary>
        /// Raised with the focus motor position as a string each time a FocusAbsCompleteEvent
        /// arrives.
        /// </summary>
        public event LogMessageHandler FrameStatusChanged;

        internal delegate void ImageCapturedHandler(object sender, FrameReceivedEventArgs e);
        /// <summary>
        /// Raised synchronously from HandleFrame for each non-empty frame, from the worker thread
        /// or from the thread that called StartVideo for the first image.
        /// </summary>
        internal event ImageCapturedHandler ImageCaptured;
        /// <summary>
        /// True from a successful StartVideo until StopVideo begins; CaptureImage and
        /// IsReadyForCapture check it.
        /// </summary>
        internal bool IsStreaming
        {
            get
            {
                return (mIsStreaming);
            }
            private set
            {
                mIsStreaming = value;
            }
        }

        /// <summary>
        /// No range check is done here; the value is cast to TU8 and applies from the next frame
        /// request.
        /// </summary>
        public void SetJpegQuality(int quality)
        {
            mVideoQuality = quality;
        }

        public CameraController(IXnpDeviceHandler deviceHandler, InstrumentSensor sensor)
        {
            this.mXnpDeviceHandler = deviceHandler;
            this.sensor = sensor;

            mVideoFiEvents = new SynchronizedQueue(new Queue());

            IsStreaming = false;
            // Events can reach OnXnpFiEvent from this point on; frame events are still dropped
            // until the worker sets mVideoOn.
            mXnpDeviceHandler.FiEvent += OnXnpFiEvent;
        }
        /// <summary>
        /// Dispose(false) does no work, so the worker and the illumination are stopped only through
        /// Dispose().
        /// </summary>
        ~CameraController()
        {
            Dispose(false);
        }

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        /// <summary>
        /// Stops the video worker first, then sends illumination Step2 through
        /// SetTargetIllumination, which also waits for any flashing task to end.
        /// </summary>
        protected virtual void Dispose(bool disposing)
        {
            if (disposing)
            {
                StopVideoThread();
                SetTargetIllumination(Step.Step2, false, 1);
            }
        }

        #region Helper Functions

        /// <summary>
        /// With the laser only Quadrant1 and Quadrant3 pass; without it Quadrant2, Quadrant3 and
        /// Quadrant4 pass. Quadrant3 is valid either way and Quadrant1 only with the laser.
        /// </summary>
        private bool IsValidVideoResolution(Quadrant mode, bool useLaser)
        {
            if (useLaser)
            {
                return mode == Quadrant.Quadrant1 || mode == Quadrant.Quadrant3;
            }
            switch (mode)
            {
                case Quadrant.Quadrant2:
                case Quadrant.Quadrant3:
                    return (true);
                default:
                    return (mode == Quadrant.Quadrant4);
            }
        }

        private void SuspendFrameRequests()
        {
            // Resetting the gate makes the next RequestFrame block in WaitOne until
            // ResumeFrameRequests sets it again.
            mVideoError.Reset();
        }

        private void ResumeFrameRequests()
        {
            mVideoError.Set();
        }
        #endregion

        #region Camera Requests/Event
        /// <summary>
        /// Both paths return the same result; the failure path only adds a log entry.
        /// </summary>
        internal IRequestInfo SetMaxFragmentSize(ushort size)
        {
            IRequestInfo result = mXnpDeviceHandler.SendRequest(new SetMaxVideoFragmentSizeRequest((TU32)size), out SetMaxVideoFragmentSizeResponse response);
            if (!result.IsOk)
            {
                sensor.ErrorLog(Logger.GetMethodName(), "SetFragmentSize_Request in Camera.SetFragmentSize failed: " + result);
                return result;
            }
            return result;
        }
        /// <summary>
        /// Request intrinsic properties for a camera id.
        /// </summary>
        /// <param name="id">Camera ID</param>
        /// <param name="intrinsicCamProperties">Intrinsic camera properties</param>
        /// <returns>IRequestInfo object with error info</returns>
        internal IRequestInfo ReadCameraIntrinsic(Sensor id, out CameraIntrinsics2 intrinsicCamProperties)
        {
            // On failure the out value is null, so callers must check IsOk before using it.
            IRequestInfo retVal = mXnpDeviceHandler.SendRequest(new GetIntrinsicCameraPropertiesRequest(id), out GetIntrinsicCameraPropertiesResponse response);
            if (!retVal.IsOk)
            {
                sensor.ErrorLog(Logger.GetMethodName(), "GetIntrinsicCameraProperties_Request in Camera.ReadCameraIntrinsic failed: " + retVal);
                intrinsicCamProperties = null;
                return retVal;
            }

            intrinsicCamProperties = response.IntrinsicCamProperties;
            return retVal;

        }
        /// <summary>
        /// Request zoom properties for a camera id.
        /// </summary>
        /// <param name="id">Camera ID</param>
        /// <returns>Dictionary of zoom levels and operation properties</returns>
        internal Dictionary<int, ZoomLevel> ReadZoomLevels(Sensor id, bool useLaser)
        {
            var result = mXnpDeviceHandler.SendRequest(new GetZoomPropertiesRequest(id), out GetZoomPropertiesResponse response);
            if (!result.IsOk)
            {
                // ErrorInfo may be null on failure, so the log falls back to the request status.
                if (result.ErrorInfo != null)
                {
                    sensor.ErrorLog(Logger.GetMethodName("ReadCameraZoomProperties"), "GetZoomProperties_Request in Camera.ReadCameraZoomProperties failed: " + (string)result.ErrorInfo.ErrorString);
                }
                else
                {
                    sensor.ErrorLog(Logger.GetMethodName("ReadCameraZoomProperties"), "GetZoomProperties_Request in Camera.ReadCameraZoomProperties failed: " + result.Status);
                }
                return new Dictionary<int, ZoomLevel>();
            }
            var zoomIndex = 0;
            var retVal = new Dictionary<int, ZoomLevel>();
            var maxDistance = 0.0;
            foreach (var zp in response.CameraZoomProperties.ZoomProperties)
            {
                if (id == Sensor.Tilt)
                {
                    // For Tilt only entries at device zoom level 4 whose mode is valid without the
                    // laser are kept.
                    if (zp.ZoomLevel != (TU8)4 || !IsValidVideoResolution(zp.BundleMode, false)) continue;
                    zoomIndex++;
                    retVal.Add(zoomIndex, new ZoomLevel(zp));
                    if (maxDistance < (double)zp.HorizontalFov) maxDistance = (double)zp.HorizontalFov;
                    continue;
                }
                if (id == Sensor.Temperature)
                {
                    // For Temperature the laser flag chooses between the laser and non-laser mode
                    // rules.
                    if (!useLaser)
                    {
                        if (!IsValidVideoResolution(zp.BundleMode, false)) continue;
                        zoomIndex++;
                        retVal.Add(zoomIndex, new ZoomLevel(zp));
                        if (maxDistance < (double)zp.HorizontalFov) maxDistance = (double)zp.HorizontalFov;
                    }
                    else
                    {
                        if (!IsValidVideoResolution(zp.BundleMode, true)) continue;
                        zoomIndex++;
                        retVal.Add(zoomIndex, new ZoomLevel(zp));
                        if (maxDistance < (double)zp.HorizontalFov) maxDistance = (double)zp.HorizontalFov;
                    }
                    continue;
                }
                // Every other sensor uses the non-laser mode rule.
                if (!IsValidVideoResolution(zp.BundleMode, false)) continue;
                zoomIndex++;
                retVal.Add(zoomIndex, new ZoomLevel(zp));
                if (maxDistance < (double)zp.HorizontalFov) maxDistance = (double)zp.HorizontalFov;

            }
            // The second pass is needed because the widest field of view is known only after every
            // level has been read. The division is in double, so a level with a field of view of 0
            // gets Infinity, or NaN if all are 0, rather than an exception.
            foreach (var cameraProperties in retVal)
            {
                cameraProperties.Value.ZoomFactor = maxDistance / cameraProperties.Value.FieldOfView;
            }
            return retVal;
        }
        /// <summary>
        /// No stream means ready. A Tilt stream is never ready, and a Temperature stream is ready
        /// only with the laser camera or below zoom step 5. For example, zoom step 5 without the
        /// laser gives false, and every other sensor gives true.
        /// </summary>
        internal bool IsReadyForCapture()
        {
            if (!IsStreaming)
            {
                return true;
            }
            if (mActiveMode == Sensor.Tilt)
            {
                return false;
            }
            if (mActiveMode == Sensor.Temperature)
            {
                return mUseLaserCamera || mZoomPos < 5;
            }
            return true;
        }
        /// <summary>
        /// Captures image
        /// </summary>
        /// <param name="param">Capture image parameters</param>
        /// <param name="lastCamera">last camera properties</param>
        /// <param name="imageProperties">Properties of the image if success, null if fail</param>
        /// <param name="fileName">file name of the image that was taken(if callback was successful)</param>
        /// <param name="stream">output stream to save the file to</param>
        /// <returns>IRequestInfo object with result</returns>
        internal IRequestInfo CaptureImage(ImageSettings param, ImageSettings lastCamera, out CameraImageSettings imageProperties, out string fileName, ref BinaryWriter stream)
        {
            ExposureSettings2 exposureSettings;
            return CaptureImage(param, lastCamera, out imageProperties, out exposureSettings, out fileName, ref stream);
        }
        private IRequestInfo CaptureImage(ImageSettings param, ImageSettings lastCamera,
            out CameraImageSettings imageProperties, out ExposureSettings2 exposureSettings, out string fileName, ref BinaryWriter stream)
        {
            // Applies the capture's brightness, sharpness and white balance before the shot. An
            // out-of-range value throws here, before the stream is suspended.
            ResetExposureParameteres(param.Target, param.Brightness, param.Sharpness, param.Mode);
            bool videoSuspended = false;
            // Suspending closes the frame-request gate, so the worker blocks in RequestFrame while
            // the capture request and download run; the flag makes sure only this call reopens it.
            if (IsStreaming)
            {
                SuspendFrameRequests();
                videoSuspended = true;
            }
            IResponseData response;
            IRequestInfo result;
            // The enabled flag selects the automatic capture; otherwise the manual request is sent
            // with explicit exposure values.
            if (param.IsEnabled)
            {
                result = mXnpDeviceHandler.SendRequest(new CaptureImageAutoRequest2(param.Target), out response);
                if (result.IsOk)
                {
                    CaptureImageAutoResponse2 captureAutoResponse = (CaptureImageAutoResponse2)response;
                    fileName = (string)captureAutoResponse.ImageFileName;
                    imageProperties = captureAutoResponse.ImageProperties;
                    exposureSettings = captureAutoResponse.ExposureSettings;
                    // The download result replaces the capture result, so a failed transfer
                    // returns ClientSoftwareError even though file name and properties are already
                    // set.
                    result = ReadImage(captureAutoResponse.FileArea, (TStringA)fileName, ref stream);
                }
                else
                {
                    sensor.ErrorLog(Logger.GetMethodName(), "CaptureImageAuto2_Request in Camera.CaptureImage failed: " + result);
                    fileName = null;
                    imageProperties = null;
                    exposureSettings = null;
                }
            }
            else
            {
                // Tolerance, Interval and Processing become exposure, gain and white balance of
                // the manual request.
                CaptureImageManualRequest2 r = new CaptureImageManualRequest2();
                r.CameraSelector = param.Target;
                r.Exposure = param.Tolerance;
                r.Gain = param.Interval;
                r.WhiteBalance = param.Processing;
                result = mXnpDeviceHandler.SendRequest(r,
                    out response);
                // The settings are built from the request before the result is checked; the
                // failure branch then sets them to null.
                exposureSettings = new ExposureSettings2(r.Exposure, r.Gain, r.WhiteBalance);
                if (result.IsOk)
                {
                    CaptureImageManualResponse2 captureManResponse = (CaptureImageManualResponse2)response;
                    fileName = (string)captureManResponse.ImageFileName;
                    imageProperties = captureManResponse.ImageProperties;
                    result = ReadImage(captureManResponse.FileArea, (TStringA)fileName, ref stream);
                }
                else
                {
                    sensor.ErrorLog(Logger.GetMethodName(), "CaptureImageManual2_Request in Camera.CaptureImage failed: " + result);
                    fileName = null;
                    imageProperties = null;
                    exposureSettings = null;
                }
            }

            // Restores the settings from lastCamera whether or not the capture succeeded.
            ResetExposureParameteres(param.Target, lastCamera.Brightness, lastCamera.Sharpness, lastCamera.Mode);

            if (videoSuspended)
            {
                ResumeFrameRequests();
            }

            return result;
        }
        /// <summary>
        /// Start video with specified parameters
        /// </summary>
        /// <param name="id">Camera Id</param>
        /// <param name="zoomStep">Initial zoom step</param>
        /// <param name="useLaserCamera">Use Laser Camera</param>
        /// <returns>IRequestInfo with result</returns>
        internal IRequestInfo StartVideo(Sensor id, int zoomStep, bool useLaserCamera)
        {
            StartVideoThread();
            IRequestInfo result = mXnpDeviceHandler.SendRequest(new StartVideoRequest2(id, (TU32) zoomStep), out StartVideoResponse2 startResponse);
            if (!result.IsOk)
            {
                sensor.ErrorLog(Logger.GetMethodName(), "StartVideo_Request in Camera.StartVideo failed: " + result);
                return result;
            }
            // The start response carries the first image, which is passed on with unknown movement
            // and default exposure settings.
            HandleFrame(startResponse.Header.Data, id, startResponse.ImageProperties, MovementStatus.Unknown, new ExposureSettings2());
            // One intra request followed by a normal one leaves two frame requests outstanding, so
            // the stream keeps going while each delivered frame asks for one more.
            RequestFrame(id, true);
            RequestFrame(id);
            mActiveMode = id;
            mUseLaserCamera = useLaserCamera;
            mZoomPos = zoomStep;
            IsStreaming = true;
            return result;
        }
        /// <summary>
        /// A failed transfer is returned as ClientSoftwareError carrying the exception message with
        /// error code 0, not thrown. On success the image is written to the given writer.
        /// </summary>
        private IRequestInfo ReadImage(FileArea fileArea, TStringA imageName, ref BinaryWriter image)
        {
            try
            {
                FileTransferDevice fileTransfer = new FileTransferDevice(mXnpDeviceHandler);
                fileTransfer.ReadFileFromDevice(fileArea, (string)imageName, image);
            }
            catch (Exception e)
            {
                return new RequestInfo(RequestStatus.ClientSoftwareError, new GenericError((TU8)0, (TStringA)e.Message));
            }
            return new RequestInfo(RequestStatus.Ok);
        }
        /// <summary>
        /// Frame events are queued only while the worker runs, and each one wakes it. A
        /// focus-complete event has its position converted from double to int and then TU32 before
        /// FrameStatusChanged is raised with its string form.
        /// </summary>
        private void OnXnpFiEvent(object sender, FiHeader headFi, IEventData eventData)
        {
            Type eventType = eventData.GetType();
            if (eventType == typeof(VideoFrameEvent2))
            {
                if (!mVideoOn)
                {
                    return;
                }
                mVideoFiEvents.Enqueue(eventData);
                mVideoException.Set();
            }
            if (eventType == typeof(FocusAbsCompleteEvent))
            {
                TU32 position = (TU32)Convert.ToInt32((double)((FocusAbsCompleteEvent)eventData).Position);
                var handler = FrameStatusChanged;
                if (handler != null)
                {
                    handler(position.ToString());
                }
            }
        }
        /// <summary>
        /// mVideoOn is set inside the worker, not here, so the check only sees a worker that has
        /// already started.
        /// </summary>
        private void StartVideoThread()
        {
            if (!mVideoOn)
            {
                mVideoWorkThread = Task.Factory.StartNew(VideoThread, TaskCreationOptions.LongRunning);
            }
        }
        /// <summary>
        /// Clears the run flag, wakes the worker so it sees the change, then blocks until the
        /// worker signals that it has left its loop.
        /// </summary>
        private void StopVideoThread()
        {
            if (mVideoOn)
            {
                mVideoOn = false;
                mVideoException.Set();
                mVideoThreadIdle.WaitOne();
            }
        }
        /// <summary>
        /// Waits up to 10 s for a wake-up. If none comes while streaming, it sends an intra and a
        /// normal frame request to restart a stalled stream. Otherwise it drains the queue, joining
        /// fragments into frames, raising ImageCaptured and requesting a further frame per
        /// completed frame.
        /// </summary>
        private void VideoWorkThread()
        {
            mVideoOn = true;
            do
            {
                if (!mVideoException.WaitOne(10000))
                {
                    if (IsStreaming && mVideoOn)
                    {
                        RequestFrame(mActiveMode, true);
                        RequestFrame(mActiveMode);
                        continue;
                    }
                }
                // Reached on a signal, or on a timeout while not streaming; a cleared run flag
                // ends the loop here.
                if (!mVideoOn)
                {
                    break;
                }

                while (mVideoFiEvents.Count > 0)
                {
                    var e = (VideoFrameEvent2)mVideoFiEvents.Dequeue();
                    if (e == null)
                    {
                        continue;
                    }
                    // Recorded before any other handling, so RequestFrame sees this number when it
                    // decides whether to force an intra frame.
                    mLast_FrameNbr = e.FrameNumber;

                    // A single-fragment frame is delivered at once and replaced by one new
                    // request.
                    if (e.TotalFragments == (TU8)1)
                    {
                        HandleFrame(e.ImageData.Data, e.CameraId, e.FrameProperties, e.MovementStatus, e.ExposureSettings);
                        RequestFrame(e.CameraId);
                        // Logs only a forward gap: with mSyncCounter 7, frame 9 is logged while 8
                        // or anything up to 7 is not.
                        if ((int)e.FrameNumber > mSyncCounter && mSyncCounter != 0 && e.FrameNumber != (TU32)(mSyncCounter + 1))
                        {
                            sensor.ErrorLog(Logger.GetMethodName(), "frame out of sequence 1");
                        }
                        mSyncCounter = (int)e.FrameNumber;
                        continue;
                    }

                    // A first fragment always starts a new buffer, so any unfinished earlier frame
                    // is discarded.
                    if (e.FragmentNumber == (TU8)1)
                    {
                        mFragmentedFrame = new MemoryStream();
                        if ((int)e.FrameNumber > mSyncCounter && mSyncCounter != 0 && e.FrameNumber != (TU32)(mSyncCounter + 1))
                        {
                            sensor.ErrorLog(Logger.GetMethodName(), "frame out of sequence 1");
                        }
                        mSyncCounter = (int)e.FrameNumber;
                    }
                    else
                    {
                        // A later fragment must belong to the current frame or the next one; for
                        // example, with mSyncCounter 7, a fragment of frame 9 is logged.
                        if (e.FrameNumber != (TU32)mSyncCounter && mSyncCounter != 0 && e.FrameNumber != (TU32)(mSyncCounter + 1))
                        {
                            sensor.ErrorLog(Logger.GetMethodName(), string.Format("ERROR: Fragment {0} is for wrong {1} frame {2}", e.FragmentNumber, e.FrameNumber, mSyncCounter));
                        }
                        mSyncCounter = (int)e.FrameNumber;
                    }

                    // Fragments that arrive before any first fragment are skipped.
                    if (mFragmentedFrame == null)
                    {
                        continue;
                    }
                    mFragmentedFrame.Write(e.ImageData.Data, 0, e.ImageData.Length);
                    // The frame is complete when FragmentNumber equals TotalFragments, for example
                    // fragment 3 of 3. The buffer is kept until the next first fragment replaces
                    // it.
                    if (e.FragmentNumber != e.TotalFragments)
                    {
                        continue;
                    }
                    HandleFrame(mFragmentedFrame.ToArray(), e.CameraId, e.FrameProperties, e.MovementStatus, e.ExposureSettings);
                    RequestFrame(e.CameraId);
                }
            }
            while (mVideoOn);
            // Releases StopVideoThread, which is blocked on this signal.
            mVideoThreadIdle.Set();
        }
        private void VideoThread()
        {
            VideoWorkThread();
        }
        private void RequestFrame(Sensor id)
        {
            RequestFrame(id, false);
        }
        /// <summary>
        /// Blocks while frame requests are suspended, then sends one frame request. Compression is
        /// enabled when the last frame number is a multiple of fragmentsPerFrame (for example 60
        /// with 30), when forced, or when asked for. Send exceptions are swallowed so the worker
        /// loop keeps running.
        /// </summary>
        private void RequestFrame(Sensor id, bool intraFrame)
        {
            mVideoError.WaitOne();
            IssueVideoFrame3Event request = new IssueVideoFrame3Event((TU8)mVideoQuality, Toggle.Disabled, id, (TU32)mIssueFrameId++);
            int frameIndex = (int)mLast_FrameNbr % fragmentsPerFrame;
            if (frameIndex == 0 || mForceIntraFrame || intraFrame)
            {
                request.CompressionType = Toggle.Enabled;
            }
            try
            {
                mXnpDeviceHandler.SendEvent(request);
            }
            catch
            {
            }
        }
        /// <summary>
        /// Empty frames raise no event; otherwise any pending forced intra request is cleared and
        /// the frame is raised with the current laser flag.
        /// </summary>
        private void HandleFrame(byte[] frame, Sensor id, CameraImageSettings imgProp, MovementStatus movementStatus, ExposureSettings2 exposureSettings)
        {
            if (frame.Length == 0)
            {
                return;
            }
            if (mForceIntraFrame)
            {
                mForceIntraFrame = false;
            }
            FrameReceivedEventArgs args = new FrameReceivedEventArgs(id, mUseLaserCamera, frame, imgProp, movementStatus, exposureSettings);
            OnImageCaptured(args);
        }
        /// <summary>
        /// The handler runs synchronously, so a slow subscriber delays the worker's next frame
        /// request.
        /// </summary>
        private void OnImageCaptured(FrameReceivedEventArgs e)
        {
            if (ImageCaptured != null)
            {
                ImageCaptured(this, e);
            }
        }
        /// <summary>
        /// Stops the video stream.
        /// </summary>
        /// <returns>IRequestinfo of the outcome</returns>
        internal IRequestInfo StopVideo(Sensor id)
        {
            if (!IsStreaming)
            {
                return new RequestInfo(RequestStatus.Ok);
            }
            IsStreaming = false;
            IRequestInfo result = mXnpDeviceHandler.SendRequest(new StopVideoRequest(id), out IResponseData response2);
            if (!result.IsOk)
            {
                return result;
            }
            StopVideoThread();
            mActiveMode = Sensor.None;
            return result;
        }
        /// <summary>
        /// The device result is returned without logging.
        /// </summary>
        internal IRequestInfo SetCameraMode(FocusMode2 mode)
        {
            return mXnpDeviceHandler.SendRequest(new SetFocusModeRequest(mode), out SetFocusModeResponse response);
        }
        /// <summary>
        /// Targets an object with specified screen parameters
        /// </summary>
        /// <param name="id"></param>
        /// <param name="percentOfWindow"></param>
        /// <param name="normalizedColumnCenter"></param>
        /// <param name="normalizedRowCenter"></param>
        internal IRequestInfo SetFocusWindow(Sensor id, double percentOfWindow, double normalizedColumnCenter, double normalizedRowCenter)
        {
            SpotExposureRequest r = new SpotExposureRequest(id, (TD64)normalizedColumnCenter, (TD64)normalizedRowCenter, (TD64)percentOfWindow);
            return mXnpDeviceHandler.SendRequest(r, out IResponseData response);
        }
        /// <summary>
        /// Set the IR illumination state.
        /// </summary>
        /// <param name="state">The desired state (off, continuous, frequency)</param>
        /// <param name="isLabFlash"> the flash is for lab, not for construction</param>
        internal void SetTargetIllumination(Step state, bool isLabFlash = false, int frequency = 1)
        {
            if (mFrequencyFlashRunning)
            {
                mFrequencyFlashRunning = false;
                mFrequencyFlashtask.Wait();
            }

            if (!isLabFlash || state != Step.Step3)
            {
                IResponseData response;
                IRequestInfo result = mXnpDeviceHandler.SendRequest(new TargetIlluminationRequest(state), out response);
                if (!result.IsOk)
                {
                    sensor.ErrorLog(Logger.GetMethodName(), "SetTargetIllumination_Request: " + result);
                }
                return;
            }
            if (frequency == 0)
            {
                frequency = 1;
            }
            mFrequencyFlashtask = new Task(() => FlashTargetIlluminationLED(frequency));
            mFrequencyFlashtask.Start();
        }

        /// <summary>
        /// Each cycle waits 500/frequency ms, sends Step2 and waits again, so one request goes out
        /// every 1000/frequency ms; for example, frequency 2 gives 250 ms + 250 ms. The local event
        /// is never set, so each WaitOne only acts as a delay.
        /// </summary>
        private void FlashTargetIlluminationLED(int frequency)
        {
            mFrequencyFlashRunning = true;
            TargetIlluminationRequest param = new TargetIlluminationRequest(Step.Step2);
            ManualResetEvent manualResetEvent = new ManualResetEvent(false);
            while (mFrequencyFlashRunning)
            {
                IResponseData response;
                manualResetEvent.WaitOne((int)(500d / frequency));
                IRequestInfo result = mXnpDeviceHandler.SendRequest(param, out response);
                manualResetEvent.WaitOne((int)(500d / frequency));
                if (!result.IsOk)
                {
                    sensor.ErrorLog(Logger.GetMethodName(), "SetTargetIllumination_Request: " + result);
                }
            }
        }
        /// <summary>
        /// Changes the active zoom level.
        /// </summary>
        /// <param name="id">Camera ID</param>
        /// <param name="zoomStep">Requested zoom step</param>
        /// <returns>IRequestInfo result</returns>
        internal IRequestInfo Zoom(Sensor id, int zoomStep)
        {
            SuspendFrameRequests();
            IRequestInfo result2 = mXnpDeviceHandler.SendRequest(new ZoomVideoRequest((TU32)zoomStep, id), out IResponseData response2);
            if (!result2.IsOk)
            {
                sensor.ErrorLog(Logger.GetMethodName(), "ZoomVideo_Request in Camera.Zoom failed: " + result2);
            }
            mZoomPos = zoomStep;
            ResumeFrameRequests();
            return result2;
        }

        /// <summary>
        /// Changes video brightness
        /// </summary>
        /// <param name="id">Camera ID</param>
        /// <param name="brightness">Video brightness</param>
        /// <returns>IRequestInfo result</returns>
        internal IRequestInfo ChangeVideoBrightness(Sensor id, TS16 brightness)
        {
            // Throws before anything is sent, so CaptureImage callers see the exception instead of
            // an IRequestInfo.
            if (brightness < -10 || brightness > 10)
            {
                throw new ArgumentOutOfRangeException("brightness", "Brightness must be between -10 and 10");
            }
            IResponseData response;
            IRequestInfo result = mXnpDeviceHandler.SendRequest(new BrightnessRequest(id, brightness), out response);
            if (!result.IsOk)
            {
                sensor.ErrorLog(Logger.GetMethodName(), "ChangeVideoBrightness_Request in Camera.ChangeVideoBrightness failed: " + result);
            }
            return result;
        }

        /// <summary>
        /// Changes video sharpness
        /// </summary>
        /// <param name="id">Camera ID</param>
        /// <param name="sharpness">Video sharpness</param>
        /// <returns>IRequestInfo result</returns>
        internal IRequestInfo ChangeVideoSharpness(Sensor id, TU16 sharpness)
        {
            // Same check for sharpness, range 0 to 5 inclusive.
            if (sharpness < 0 || sharpness > 5)
            {
                throw new ArgumentOutOfRangeException("sharpness", "Sharpness must be between 0 and 5");
            }
            IResponseData response;
            IRequestInfo result = mXnpDeviceHandler.SendRequest(new SharpnessRequest(id, sharpness), out response);
            if (!result.IsOk)
            {
                sensor.ErrorLog(Logger.GetMethodName(), "ChangeVideoSharpness_Request in Camera.ChangeVideoSharpness failed: " + result);
            }
            return result;
        }
        /// <summary>
        /// Changes video White Balance
        /// </summary>
        /// <param name="id">Camera ID</param>
        /// <param name="whiteBalanceType">Type of White Balance</param>
        /// <returns>Request info</returns>
        internal IRequestInfo ChangeVideoWhiteBalance(Sensor id, Phase whiteBalanceType)
        {
            IRequestInfo retVal = mXnpDeviceHandler.SendRequest(new WhiteBalanceRequest(id, whiteBalanceType), out IResponseData response);
            if (!retVal.IsOk)
            {
                sensor.ErrorLog(Logger.GetMethodName(), "ChangeVideoWhiteBalance_Request in Camera.ChangeVideoWhiteBalance failed: " + retVal);
            }
            return retVal;
        }
        /// <summary>
        /// Moves focus to specified distance
        /// </summary>
        /// <param name="focusDistance">Focus distance in meters</param>
        /// <returns></returns>
        internal IRequestInfo FocusAbs(TD64 focusDistance)
        {
            var param = new FocusAbsRequest(focusDistance);
            IRequestInfo result = mXnpDeviceHandler.SendRequestAndWaitForFiEvent(param, (ushort)param.DefaultTimeOut * TimeoutMs,
                out FocusAbsResponse response, out FocusAbsCompleteEvent fi);
            if (!result.IsOk)
            {
                sensor.ErrorLog(Logger.GetMethodName(), "FocusAbs_Request in Camera.FocusAbs failed: " + result);
                return result;
            }
            if (!(bool)fi.Result)
            {
                result = new RequestInfo(RequestStatus.Failed);
            }

            return result;
        }
        /// <summary>
        /// Moves focus motor to a specific position
        /// </summary>
        /// <param name="Pos">Target position</param>
        /// <returns>IRequestInfo object with result</returns>
        internal IRequestInfo StepperMoveToPos(TU16 Pos)
        {
            StepperMoveToPosRequest param = new StepperMoveToPosRequest(Pos);
            IRequestInfo result = mXnpDeviceHandler.SendRequestAndWaitForFiEvent(param, (ushort)param.DefaultTimeOut * TimeoutMs,
                out StepperMoveToPosResponse response, out StepperMoveCompleteEvent2 fi);
            if (!result.IsOk)
            {
                sensor.ErrorLog(Logger.GetMethodName(), "StepperMoveToPos_Request in Camera.StepperMoveToPos failed: " + result);
                return result;
            }
            if (!(bool)fi.Result)
            {
                result = new RequestInfo(RequestStatus.Failed);
            }

            return result;
        }
        /// <summary>
        /// Gets current focus motor position
        /// </summary>
        /// <param name="position">Output variable</param>
        /// <returns></returns>
        internal IRequestInfo GetCurrentStepperPosition(out int position)
        {
            var defReqOutcome = 0;
            IRequestInfo result = mXnpDeviceHandler.SendRequest(new GetMotorPositionRequest(), out GetMotorPositionResponse response);
            var procStat = result.IsOk ? defReqOutcome = 0 : 1;
            if (procStat == defReqOutcome)
            {
                position = (ushort)response.MotorPosition;
                return result;
            }
            sensor.ErrorLog(Logger.GetMethodName(), "GetMotorPosition_Request in Camera.GetCurrentStepperPosition failed: " + result);
            position = 0;
            return result;
        }
        /// <summary>
        /// Gets focus motor limits
        /// </summary>
        /// <param name="min">Lower limit</param>
        /// <param name="max">Upper limit</param>
        /// <returns>IRequestinfo object with the result</returns>
        internal IRequestInfo GetStepperLimits(out int min, out int max)
        {
            min = 0;
            max = 0;
            IRequestInfo res = mXnpDeviceHandler.SendRequest(new GetMotorPositionLimitsRequest(), out GetMotorPositionLimitsResponse response);
            if (res.IsOk)
            {
                min = (ushort)response.MinPosition;
                max = (ushort)response.MaxPosition;
                return res;
            }
            sensor.ErrorLog(Logger.GetMethodName(), "GetMotorPositionLimits_Request in Camera.GetStepperLimits failed: " + res);
            return res;

        }
        /// <summary>
        /// Reads the motor position and asks the device for the focus distance at that position.
        /// Distance is NaN when either step fails, and the failing step's status is returned.
        /// </summary>
        internal IRequestInfo GetCurrentStepperDistance(out double distance)
        {
            double defDist = double.NaN;
            var procStat01 = GetCurrentStepperPosition(out int result);
            if (procStat01.IsOk)
            {
                TU16 tUPos = new TU16((ushort)result);
                var procStat02 = mXnpDeviceHandler.SendRequest(new GetFocusDistanceRequest(tUPos), out GetFocusDistanceResponse response);
                if (procStat02.IsOk)
                {
                    distance = (double)response.FocusDistance;
                    return procStat02;
                }
                sensor.ErrorLog(Logger.GetMethodName(), "GetFocusDistance_Request in Camera.GetCurrentStepperDistance failed: " + procStat02);
                distance = defDist;
                return procStat02;
            }
            distance = defDist;
            return procStat01;
        }
        #endregion

        /// <summary>
        /// One zoom step with its horizontal field of view and its magnification relative to the
        /// widest level.
        /// </summary>
        internal class ZoomLevel
        {
            public int Zoom;
            public double FieldOfView;
            public double ZoomFactor;

            /// <summary>
            /// ZoomFactor is maxFOV divided by fov; for example, 60 and 30 give 2.
            /// </summary>
            public ZoomLevel(int zoom, double fov, double maxFOV)
            {
                this.Zoom = zoom;
                this.FieldOfView = fov;
                this.ZoomFactor = maxFOV / fov;
            }

            /// <summary>
            /// ZoomFactor stays 0 until ReadZoomLevels fills it in once all levels are known.
            /// </summary>
            public ZoomLevel(ZoomLevelProperties properties)
            {
                this.Zoom = (byte)properties.ZoomLevel;
                this.FieldOfView = (double)properties.HorizontalFov;
                this.ZoomFactor = 0d;
            }
        }

        /// <summary>
        /// Sets brightness, sharpness and white balance of the camera (CaptureImage sets the capture's
        /// values first and the previous ones afterwards).
        /// </summary>
        private void ResetExposureParameteres(Sensor id, TS16 brightness, TU16 sharpness, Phase whiteBalance)
        {
            // Brightness and sharpness throw on out-of-range values, so a bad brightness skips the
            // later two calls.
            ChangeVideoBrightness(id, brightness);
            ChangeVideoSharpness(id, sharpness);
            ChangeVideoWhiteBalance(id, whiteBalance);
        }

        /// <summary>
        /// The zoom table of a camera that reports none: one level without magnification, with the
        /// horizontal field of view from the camera's intrinsics (0 when they cannot be read).
        /// </summary>
        internal Dictionary<int, ZoomLevel> GetDefaultZoomLevels(Sensor id)
        {
            double fov = 0d;
            CameraIntrinsics2 intrinsics;
            if (ReadCameraIntrinsic(id, out intrinsics).IsOk && intrinsics != null && (double)intrinsics.PrincipalDistance > 0d)
            {
                // Pinhole horizontal angle, 2·atan(width·pixel size / (2·principal distance)), in
                // radians from Math.Atan. For example, 4000 px at 0.0015 with principal distance 6
                // gives 2·atan(0.5) ≈ 0.927.
                fov = 2d * Math.Atan((uint)intrinsics.WidthPixels * (double)intrinsics.PixelSize / (2d * (double)intrinsics.PrincipalDistance));
            }
            // ZoomFactor is fov / fov, which is 1, but NaN when fov is 0.
            return new Dictionary<int, ZoomLevel> { { 1, new ZoomLevel(1, fov, fov) } };
        }
    }
}
