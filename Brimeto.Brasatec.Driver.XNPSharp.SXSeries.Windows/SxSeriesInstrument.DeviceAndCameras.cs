/*
 * Routes camera operations to one of two camera controller sessions and maps each
 * CameraInformation value to the Sensor slot sent with device requests. OpenDevice must run before
 * the plummet camera is used, and CloseDevice releases it again. Video starts through
 * ConfigureCapture: it starts the stream with a zoom index, records that index, sets the busy flag
 * and pushes the image settings. ApplyCaptureParameters only works while video is streaming. The
 * per-camera cameraBuffers entry keeps the last applied zoom level, brightness (Low), sharpness
 * (High) and white balance, and these are used as defaults when a parameter is absent. The flags
 * isBusy, isDisposed, isConnected and isCaptureMode decide which video distance mode and camera
 * mode are requested.
 */
using System;
using System.Collections.Generic;

using Brimeto.Brasatec.Driver.XNPCommon;
using Brimeto.Xnp.Wrapper;
using Brimeto.Core.XnpProtocol;
using Brimeto.Core.FileTransfer;
using Brimeto.Brasatec;
using Brimeto.Brasatec.Interfaces.Vision.Camera;
using Brimeto.Types;
using Brimeto.Brasatec.Interfaces.Vision.CaptureParameter;
using System.Linq;
using Brimeto.Xnp.Common.HelpClasses;
using System.IO;
using Brimeto.Brasatec.Interfaces;
using Brimeto.Brasatec.Interfaces.Vision;
using Brimeto.Brasatec.Interfaces.Vision.Image;

namespace DeviceMessages
{
    internal partial class SxSeriesInstrument : WelvotroInstrument
    {
        /// <summary>
        /// Disposes any earlier secondary session first, so that calling this again does not leave
        /// an old controller in place that is still subscribed to ImageCaptured.
        /// </summary>
        internal void OpenDevice()
        {
            if (SecondarySession != null)
            {
                SecondarySession.Dispose();
                SecondarySession = null;
            }

            // RegisterClient fills deviceHandler through its out parameter, so it must run before
            // the CameraController is constructed with that handler.
            instrumentHost.XnpConnection.RegisterClient(24, 0, out deviceHandler, true);

            SecondarySession = new CameraController(deviceHandler, instrumentHost);
            SecondarySession.ImageCaptured += new CameraController.ImageCapturedHandler(EnqueueCaptureItem);
            deviceHandler.FiEvent += new XnpFiEventHandler(LogEventStatus);
        }

        /// <summary>
        /// Throws if OpenDevice has not run or if the device is already closed. The handlers are
        /// removed with new delegate instances, and this works because delegates with the same
        /// target and method compare equal.
        /// </summary>
        internal void CloseDevice()
        {
            if (deviceHandler == null)
                throw new InvalidOperationException("Plummet camera device handler object must not be null.");

            deviceHandler.FiEvent -= new XnpFiEventHandler(LogEventStatus);
            SecondarySession.ImageCaptured -= new CameraController.ImageCapturedHandler(EnqueueCaptureItem);

            // When the connection has already dropped, the client is not unregistered, but the
            // handler and session are still released below.
            if (instrumentHost.XnpConnection.IsConnected)
            {
                instrumentHost.XnpConnection.UnregisterClient(deviceHandler);
            }
            deviceHandler = null;

            SecondarySession.Dispose();
            SecondarySession = null;
        }

        /// <summary>
        /// Only the plummet camera uses SecondarySession; every other camera, rear view included,
        /// uses PrimarySession. The result can be null, which SetMode and SetFocusDistance check
        /// for.
        /// </summary>
        private CameraController GetCamera(CameraInformation cameraInfo)
        {
            return cameraInfo == CameraInformation.IsCameraPlummet ? SecondarySession : PrimarySession;
        }

        /// <summary>
        /// Reads the intrinsics through the out parameter, which replaces the instance created
        /// beforehand. Any non-OK status becomes the host's mapped exception.
        /// </summary>
        internal CameraIntrinsics2 ReadIntrinsics(CameraInformation cameraInfo)
        {
            CameraController camera = GetCamera(cameraInfo);
            Sensor sensor = ToCameraSlot(cameraInfo);
            CameraIntrinsics2 intrinsics = new CameraIntrinsics2();
            IRequestInfo result = camera.ReadCameraIntrinsic(sensor, out intrinsics);

            if (!result.IsOk)
            {
                throw instrumentHost.MapToException(result.Status, result.ErrorInfo, "Read camera intrinsic values failed;", Connection.RootCauses);
            }

            return intrinsics;
        }

        /*******************************Camera Capture Parameter Set***************************************/
        internal IRequestInfo ApplyCaptureParameters(IVideoCaptureParameter[] captureParameters, CameraInformation cameraInfo)
        {
            // Changing settings needs a running stream; otherwise NotSupportedModeException is
            // thrown before anything is sent.
            bool isVideoRunning = GetCamera(cameraInfo).IsStreaming;
            if (!isVideoRunning)
            {
                throw new NotSupportedModeException("Video not running!");
            }

            // Digital Zoom setting
            var zoomFactorMode = captureParameters.OfType<ICaptureParameterVideoDigitalZoom>().SingleOrDefault();
            CameraController camera = this.GetCamera(cameraInfo);
            Sensor sensor = ToCameraSlot(cameraInfo);
            // Starts as OK, so a request without a zoom parameter goes straight on to the image
            // settings.
            IRequestInfo result = new RequestInfo(RequestStatus.Ok);
            if (zoomFactorMode != null)
            {
                int requestedDeviceZoom = GetZoomStep(zoomFactorMode);
                CameraController.ZoomLevel zoomLevel;
                // Looks up the requested step in this camera's map and falls back to device index
                // 1. For example, with a map of {4 → Zoom 3}, step 4 sends 3, while an unmapped
                // step sends 1.
                int deviceZoomIndex = (cameraModeMap[cameraInfo].TryGetValue(requestedDeviceZoom, out zoomLevel) ? zoomLevel.Zoom : 1);
                result = camera.Zoom(sensor, deviceZoomIndex);
                cameraBuffers[cameraInfo].Level = deviceZoomIndex;
            }

            // A failed zoom returns at once, and the image settings are not applied.
            if (!result.IsOk)
            {
                return result;
            }

            result = ApplyImageSettings(captureParameters, cameraInfo);
            return result;
        }

        /// <summary>
        /// Searches for the digital zoom factor that is mapped to the device zoom step that is read from the instrument.
        /// </summary>
        /// <param name="cameraInfo">The camera in question.</param>
        /// <returns>The found digital zoom factor or 1, if none was found.</returns>
        public int GetZoomStep(CameraInformation cameraInfo)
        {
            // Turns the stored device zoom level back into the caller-facing step through a
            // reverse lookup.
            int zoomIndex = cameraBuffers[cameraInfo].Level;
            return FindZoomKey(cameraInfo, zoomIndex);
        }

        /// <summary>
        /// Scans linearly for the first key whose ZoomLevel.Zoom matches. With a map of {1→1, 2→2,
        /// 4→3}, level 3 gives 4. If several keys share one Zoom, the first in enumeration order
        /// wins; if none matches, the result is 1.
        /// </summary>
        private int FindZoomKey(CameraInformation cameraInfo, int instrumentZoom)
        {
            var zoomMap = cameraModeMap[cameraInfo];
            foreach (KeyValuePair<int, CameraController.ZoomLevel> kvp in zoomMap)
            {
                if (kvp.Value.Zoom == instrumentZoom)
                {
                    return kvp.Key;
                }
            }
            return 1;
        }

        /// <summary>
        /// Applies brightness, reference window, sharpness, white balance and JPEG quality in that
        /// order and stops at the first failed request. A missing parameter re-sends the buffered
        /// value, and a buffer is updated only after its request succeeds. SingleOrDefault throws
        /// if the array holds two parameters of the same kind.
        /// </summary>
        private IRequestInfo ApplyImageSettings(IVideoCaptureParameter[] captureParameters, CameraInformation cameraInfo)
        {
            CameraController camera = this.GetCamera(cameraInfo);
            Sensor sensor = ToCameraSlot(cameraInfo);

            // Brightness setting
            ICaptureParameterBrightness brightnessParameter = captureParameters.OfType<ICaptureParameterBrightness>().SingleOrDefault();
            int requestedBrightness = (brightnessParameter == null) ? cameraBuffers[cameraInfo].Low :
                                      brightnessParameter.Brightness;
            int brightness = requestedBrightness;
            IRequestInfo result = camera.ChangeVideoBrightness(sensor, (TS16)(short)brightness);
            if (!result.IsOk)
            {
                return result;
            }
            cameraBuffers[cameraInfo].Low = brightness;

            // Metering Mode / Reference Window setting
            ICaptureParameterBrightnessReferenceWindow referenceWindow = captureParameters.OfType<ICaptureParameterBrightnessReferenceWindow>().SingleOrDefault();
            // The reference window has no buffered fallback; when it is absent, no window request
            // is sent. Its size is scaled to percent (0.25 becomes 25), but the center coordinates
            // stay normalized.
            if (referenceWindow != null)
            {
                double centerColumn = referenceWindow.NormalizedCenterColumn;
                double windowSize = referenceWindow.NormalizedWindowSize;
                double centerRow = referenceWindow.NormalizedCenterRow;
                result = camera.SetFocusWindow(sensor, windowSize * 100.0, centerColumn, centerRow);
            }
            // Without a window parameter, this still checks the brightness result, which is
            // already OK here.
            if (!result.IsOk)
            {
                return result;
            }

            // Sharpness setting
            ICaptureParameterSharpness sharpnessParameter = captureParameters.OfType<ICaptureParameterSharpness>().SingleOrDefault();
            int sharpness = (sharpnessParameter != null) ? sharpnessParameter.SharpnessModifier :
                                      cameraBuffers[cameraInfo].High;
            result = camera.ChangeVideoSharpness(sensor, (TU16)(ushort)sharpness);
            if (!result.IsOk)
            {
                return result;
            }
            cameraBuffers[cameraInfo].High = sharpness;

            // White Balance Priority setting
            ICaptureParameterWhiteBalance whiteBalanceParameter = captureParameters.OfType<ICaptureParameterWhiteBalance>().SingleOrDefault();
            WhiteBalanceType whiteBalanceType = (whiteBalanceParameter != null) ? whiteBalanceParameter.WhiteBalanceType :
                                                   cameraBuffers[cameraInfo].BalanceType;
            result = camera.ChangeVideoWhiteBalance(sensor, ToWhiteBalanceMode(whiteBalanceType));
            if (!result.IsOk)
            {
                return result;
            }
            cameraBuffers[cameraInfo].BalanceType = whiteBalanceType;

            // Video Quality setting
            double quality = instrumentHost.XnpConnection.UsesCirronet ? 0.3 : 0.5;
            // The default quality is 0.3 over a Cirronet connection and 0.5 otherwise. It is not
            // buffered, so every call without a parameter falls back to this default.
            ICaptureParameterVideoQuality qualityParameter = captureParameters.OfType<ICaptureParameterVideoQuality>().SingleOrDefault();
            if (qualityParameter != null)
            {
                quality = qualityParameter.Quality;
            }
            // Scales to percent with truncation, so 0.5 gives 50 and 0.299 gives 29. The value
            // returned is the white balance result, because this call's return value is not
            // examined.
            camera.SetJpegQuality((int)(quality * 100.0));
            return result;
        }

        /// <summary>
        /// The overview camera allows every step only while angleState is unlocked. The standard
        /// telescope allows only steps below 5 while locked, so 4 is allowed and 5 is not. Every
        /// other camera allows every step.
        /// </summary>
        internal bool IsZoomStepAllowed(CameraInformation cameraInfo, int zoomStep)
        {
            switch (cameraInfo)
            {
                case CameraInformation.IsCameraOverviewRgb:
                    {
                        return !angleState.IsLocked;
                    }

                case CameraInformation.IsCameraTelescope_Standard_Rgb:
                    {
                        if (angleState.IsLocked == true)
                        {
                              return zoomStep < 5;
                        }
                        return true;
                    }
                default:
                    return true;
            }
        }

        internal void ConfigureCapture(IEnumerable<IVideoCaptureParameter> captureParameters, CameraInformation cameraInfo)
        {
            // Materialized once because the parameters are filtered several times, here and in
            // ApplyImageSettings.
            IVideoCaptureParameter[] parameters = captureParameters.ToArray();
            var zoomParameter = parameters.OfType<ICaptureParameterVideoDigitalZoom>().SingleOrDefault();
            // The zoom index is 1 when there is no zoom parameter or when its step is not in this
            // camera's map.
            int zoomIndex = ((zoomParameter == null) ? 1 :
                       ((cameraModeMap[cameraInfo].TryGetValue(GetZoomStep(zoomParameter), out CameraController.ZoomLevel zoomLevel) ? zoomLevel.Zoom : 1)));

            cameraState = ToCameraSlot(cameraInfo);
            CameraController camera = this.GetCamera(cameraInfo);
            // The last argument tells the rear-view camera apart from the standard telescope,
            // since both share the same Sensor slot.
            IRequestInfo result = camera.StartVideo(ToCameraSlot(cameraInfo), zoomIndex, cameraInfo == CameraInformation.IsCameraRearView);
            if (!result.IsOk)
            {
                throw (instrumentHost.MapToException(result.Status, result.ErrorInfo, Connection.RootCauses));
            }
            // The level is recorded only after the stream has started, so a failed start leaves
            // the buffer unchanged.
            cameraBuffers[cameraInfo].Level = zoomIndex;
            // Sets isBusy, which switches the video distance mode to Video.
            SetCaptureLock(true, ToggleState.Off);
            result = ApplyImageSettings(parameters, cameraInfo);
            if (!result.IsOk)
            {
                throw (instrumentHost.MapToException(result.Status, result.ErrorInfo, Connection.RootCauses));
            }

            // Removing the handler before adding it keeps exactly one subscription when
            // ConfigureCapture runs again on the same camera.
            camera.FrameStatusChanged -= new LogMessageHandler(OnInternalStatus);
            camera.FrameStatusChanged += new LogMessageHandler(OnInternalStatus);
        }

        /// <summary>
        /// Uses deviceHandler2, not the plummet handler. The writer is not disposed, because
        /// disposing it would close the stream handed to the caller.
        /// </summary>
        private Stream ReadDeviceFile(FileArea area, string fileName)
        {
            FileTransferDevice transferDevice = new FileTransferDevice(deviceHandler2);
            MemoryStream stream = new MemoryStream();
            BinaryWriter writer = new BinaryWriter(stream);

            transferDevice.ReadFileFromDevice(area, fileName, writer);
            return stream;
        }

        /// <summary>
        /// A requester of Off drives isBusy, and any other requester drives isDisposed. Video mode
        /// is requested while either flag is set and Standard only when both are clear, so a
        /// StopVideo call that clears isBusy still leaves Video mode on if isDisposed is set.
        /// </summary>
        private void SetCaptureLock(bool on, ToggleState requester)
        {
            switch (requester)
            {
                case ToggleState.Off:
                    {
                        isBusy = on;
                        break;
                    }

                default:
                    {
                        isDisposed = on;
                        break;
                    }
            }
            
            if (isBusy || isDisposed)
            {
                this.SendRequest(new SetVideoDistanceModeRequest(VideoDistanceMode.Video));
            }
            else
            {
                this.SendRequest(new SetVideoDistanceModeRequest(VideoDistanceMode.Standard));
            }
        }

        internal void ResetInstrument()
        {
            // Stops the host's CameraManager interface; OnInternalStatus starts it again.
            this.instrumentHost.GetInterfaceInternal<CameraManager>().Stop();
        }

        internal void StopVideo(CameraInformation cameraInfo)
        {
            CameraController camera = this.GetCamera(cameraInfo);
            // Does nothing when the camera is not streaming. If the stop request fails, the
            // exception is thrown before the flag, queue and session are cleared.
            if (camera.IsStreaming)
            {
                IRequestInfo result = camera.StopVideo(ToCameraSlot(cameraInfo));
                if (!result.IsOk)
                {
                    throw (instrumentHost.MapToException(result.Status, result.ErrorInfo, Connection.RootCauses));
                }
                this.SetCaptureLock(false, ToggleState.Off);

                // Drops capture items still queued from this stream and forgets the current
                // session.
                captureQueue.ClearWorkItems();
                currentSession = null;
            }
        }

        /// <summary>
        /// A requester of Off records isConnected. Any other requester records isCaptureMode and
        /// also sets the isDisposed lock. The camera gets Video2 while either flag is set: for
        /// example, switching capture mode to Video1 while isConnected is true still sends Video2.
        /// </summary>
        public void SetMode(FocusMode2 mode, CameraInformation cameraInfo, ToggleState requester)
        {
            switch (requester)
            {
                case ToggleState.Off:
                    {
                        isConnected = mode == FocusMode2.Video2;
                        break;
                    }

                default:
                    {
                        isCaptureMode = mode == FocusMode2.Video2;
                        this.SetCaptureLock(isCaptureMode, ToggleState.On);
                        break;
                    }
            }

            FocusMode2 lightMode = (isConnected || isCaptureMode) ? FocusMode2.Video2 : FocusMode2.Video1;
            // The plummet session can be null before OpenDevice; in that case only the flags are
            // updated.
            if (GetCamera(cameraInfo) != null)
            {
                IRequestInfo result = this.GetCamera(cameraInfo).SetCameraMode(lightMode);
                if (!result.IsOk)
                {
                    throw (instrumentHost.MapToException(result.Status, result.ErrorInfo, Connection.RootCauses));
                }
            }
        }

        public void SetFocusDistance(double distance, CameraInformation cameraInfo)
        {
            CameraController camera = this.GetCamera(cameraInfo);
            // Returns without error when the chosen session does not exist.
            if (camera == null)
            {
                return;
            }

            IRequestInfo result = this.GetCamera(cameraInfo).FocusAbs((TD64)distance);
            if (!result.IsOk)
            {
                throw (instrumentHost.MapToException(result.Status, result.ErrorInfo, Connection.RootCauses));
            }
        }

        /// <summary>
        /// The status text is ignored, and every frame status change restarts the CameraManager.
        /// </summary>
        private void OnInternalStatus(string text)
        {
            this.instrumentHost.GetInterfaceInternal<CameraManager>().Start();
        }

        /// <summary>
        /// Both the standard telescope and the rear view map to Temperature; ConfigureCapture tells
        /// them apart with the rear-view flag. Any other value throws ArgumentException.
        /// </summary>
        private static Sensor ToCameraSlot(CameraInformation cameraInfo)
        {
            switch (cameraInfo)
            {
                case CameraInformation.IsCameraOverviewRgb:
                    {
                        return Sensor.Camera;
                    }

                case CameraInformation.IsCameraTelescopeRgbIr:
                    {
                        return Sensor.Laser;
                    }

                case CameraInformation.IsCameraGuide:
                    {
                        return Sensor.Compass;
                    }

                case CameraInformation.IsCameraPlummet:
                    {
                        return Sensor.Tilt;
                    }

                case CameraInformation.IsCameraTelescope_Standard_Rgb:
                    {
                        return Sensor.Temperature;
                    }
                
                case CameraInformation.IsCameraRearView:
                    {
                        return Sensor.Temperature;
                    }

                default:
                    throw new ArgumentException("Invalid camera ID.", "cameraInformation");
            }
        }
    }
}
