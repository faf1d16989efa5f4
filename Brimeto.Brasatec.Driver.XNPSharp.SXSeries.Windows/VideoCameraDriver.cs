using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using Brimeto.Brasatec;
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Core.Windows;
using Brimeto.Brasatec.DriverCommon.Interfaces.Vision;
using Brimeto.Brasatec.DriverCommon.Interfaces.Vision.Video;
using Brimeto.Brasatec.Interfaces;
using Brimeto.Brasatec.Interfaces.Vision.Camera;
using Brimeto.Brasatec.Interfaces.Vision.CaptureParameter;
using Brimeto.Brasatec.Interfaces.Vision.Image;
using Brimeto.Brasatec.Interfaces.Vision.Video;
using Brimeto.Xnp.Wrapper;

namespace DeviceMessages
{
    /// <summary>
    /// Class that handles the video streaming capabilities of the ALS and the corresponding camera capabilities when video streaming is
    /// enabled.
    /// </summary>
    internal partial class VideoCameraDriver : CameraFeatureVideoBase
    {
        private readonly InstrumentSensor _als;  //!< The ALS to provide video streaming.
        private readonly SensorCamera _camera;    //!< The camera that provides video streaming.
        private int  _opticsVersion;//!< The version of the optics attached to the robot
        private readonly DecoderH264 _decoderH264 = new DecoderH264();

        /// <summary>
        /// Constructor.
        /// </summary>
        /// <param name="sensor">The corresponding ALS.</param>
        /// <param name="camera">The camera that handles the video streaming.</param>
        public VideoCameraDriver(InstrumentSensor sensor, SensorCamera camera)
        {
            _als = sensor;

            // The handlers are attached in the constructor and are never detached in the code
            // shown.
            _als.ConnectionStateChanged += OnConnectionStateChanged;
            _als.DisconnectRequested += OnDisconnectRequested;
            _camera = camera;
        }

        /// <summary>
        /// Handles the connection state update of the corresponding ALS.
        /// </summary>
        /// <param name="sender">The sender.</param>
        /// <param name="connectionStateChangedEventArgs">The event containing the connection state of the ALS.</param>
        private void OnConnectionStateChanged(object sender, ConnectionStateChangedEventArgs connectionStateChangedEventArgs)
        {
            if (connectionStateChangedEventArgs.ConnectionState == ConnectionState.Disconnected)
            {
                if (VideoStreamingState == StreamingState.Running)
                {
                    // A disconnect only ends a stream that is already Running. A stream that is
                    // still Starting keeps its state here.
                    VideoStreamingState = StreamingState.Finished;
                }
            }
        }

        /// <summary>
        /// Handles the reacts when a disconnect requested event was fired.
        /// </summary>
        /// <param name="sender">The sender.</param>
        /// <param name="eventArgs">The disconnect requested event arguments.</param>
        private void OnDisconnectRequested(object sender, EventArgs eventArgs)
        {
            try
            {
                // StopVideo runs before the disconnect, and any BrasatecException it throws is reported
                // as a sensor error rather than passed up to the caller.
                StopVideo();
            }
            catch (BrasatecException brasatecException)
            {
                _als.FireSensorError(brasatecException);
            }
        }

        /// <summary>
        /// Handling of the ALS streaming update.
        /// </summary>
        /// <param name="imageDataJpeg">The new image data from the ALS.</param>
        /// <param name="imageProperties">The provided image properties info received from the ALS.</param>
        /// <param name="whiteBalance">The white balance type used for image creation.</param>
        internal void PushFrame(byte[] imageDataJpeg, CameraImageSettings imageProperties, WhiteBalanceType whiteBalance)
        {
            // The image is always tagged as Jpeg, whatever the decoder returns.
            ImageFormatType imageFormatType = ImageFormatType.Jpeg;
            Stream imageData = null;

            // Frames that arrive while the stream is stopped or finished are dropped, so nothing
            // reaches the decoder after StopVideo or a disconnect. Frames that arrive during
            // Starting are still decoded.
            if (VideoStreamingState != StreamingState.Running && VideoStreamingState != StreamingState.Starting)
            {
                return;
            }

            // The decoder may need several pushes before it can give out a picture. A null result
            // means there is no complete image yet, and no update event is raised for it.
            imageData = _decoderH264.PushData(imageDataJpeg);
            if (imageData == null)
            {
                return;
            }

            VideoStreamingUpdateEventArgs eventArgs = new VideoStreamingUpdateEventArgs(new StillImageCapture(
                                                                                            imageFormatType,
                                                                                            imageData,
                                                                                            whiteBalance,
                                                                                            imageProperties,
                                                                                            _camera.Properties,
                                                                                            _opticsVersion,
                                                                                            0));
            OnVideoUpdate(eventArgs);
        }

        #region CameraFeatureVideo
        /// <summary>
        /// Starts the live video mode for the camera.
        /// </summary>
        /// <param name="captureParameters">The set of capture parameters that the live video should be started with.</param>
        public override void StartVideo(IEnumerable<IVideoCaptureParameter> captureParameters)
        {
            if (captureParameters == null)
            {
                throw new ArgumentNullException("captureParameters");
            }

            // SingleOrDefault throws if the caller passes more than one zoom parameter. When no
            // zoom parameter is given, zoom step 1 is assumed.
            var captureParameterVideoDigitalZoom = captureParameters.OfType<ICaptureParameterVideoDigitalZoom>().SingleOrDefault();
            var zoom = captureParameterVideoDigitalZoom == null ? 1 : captureParameterVideoDigitalZoom.ZoomStep;
            // The zoom check runs before CommandBegin, so a zoom the laser pointer cannot use
            // throws without touching the instrument or the streaming state.
            if (!_als.Instrument.IsZoomStepAllowed(_camera.CameraInfo, zoom))
            {
                throw new NotSupportedModeException("Tele camera not compatible with laser pointer");
            }

            _als.Instrument.UpdateLaserPointerState();

            try
            {
                _als.CommandBegin();

                IVideoCaptureParameter[] captureParameterArray;
                ICaptureParameterVideoResolution captureParameterVideoResolution;

                captureParameterArray = captureParameters.ToArray();

                // The state is set to Starting before the capture command is sent, so that frames
                // arriving while StartMeasurementCapture runs are let through by PushFrame.
                VideoStreamingState = StreamingState.Starting;

                captureParameterVideoResolution = captureParameterArray.OfType<ICaptureParameterVideoResolution>().SingleOrDefault();
                Resolution resolution = captureParameterVideoResolution != null ? captureParameterVideoResolution.Resolution : CameraDefaults.DefaultLowResolution;
                // The decoder has to be set up with the resolution that was asked for. When no
                // resolution parameter is given, this is the default low resolution, the same one
                // that CreateCaptureParameter offers.
                _decoderH264.InitDecoder(resolution.Width,resolution.Height);

                _als.Instrument.ConfigureCapture(captureParameterArray, _camera.CameraInfo);
                // QuickFix: Be sure that the video has been started. Otherwise the optical parameters will be overwritten.
                _opticsVersion = _als.Instrument.GetZoomStep(_camera.CameraInfo);
                // Recording this camera on the ALS marks it as the one whose capture is active.
                // StopVideo depends on this to decide whether it may stop the capture.
                _als.CameraInfo = _camera.CameraInfo;
                VideoStreamingState = StreamingState.Running;
            }
            catch (Exception exception)
            {
                // Any failure leaves the state as Finished instead of Starting, so PushFrame stops
                // passing frames on. LogAndThrowException rethrows after logging.
                VideoStreamingState = StreamingState.Finished;
                _als.LogAndThrowException(Logger.GetMethodName(), exception, "", "");
            }
            finally
            {
                // CommandEnd always runs, matched with the CommandBegin above, even when the start
                // fails.
                _als.CommandEnd();
            }
        }

        /// <summary>
        /// Stops the live video mode.
        /// </summary>
        public override void StopVideo()
        {
            // The capture is stopped only when this camera is the one last started on the ALS.
            // This keeps the video driver from stopping a capture that belongs to another camera.
            if (_als.CameraInfo == _camera.CameraInfo)
            {
                _als.Instrument.StopVideo(_camera.CameraInfo);
            }
        }

        /// <summary>
        /// Reconfigure the live video calls.
        /// </summary>
        /// <param name="captureParameters">The capture parameters to use.</param>
        public override void ChangeVideo(IEnumerable<IVideoCaptureParameter> captureParameters)
        {
            IRequestInfo requestInfo;
            if (captureParameters == null)
            {
                throw new ArgumentNullException("captureParameters");
            }

            var captureParameterVideoDigitalZoom = captureParameters.OfType<ICaptureParameterVideoDigitalZoom>().SingleOrDefault();
            var zoom = captureParameterVideoDigitalZoom == null ? 1 : captureParameterVideoDigitalZoom.ZoomStep;
            if (!_als.Instrument.IsZoomStepAllowed(_camera.CameraInfo, zoom))
            {
                throw new NotSupportedModeException("Tele camera not compatible with laser pointer");
            }

            // Unlike StartVideo, CommandBegin is called outside the try block. If it throws,
            // CommandEnd is not called.
            _als.CommandBegin();

            try
            {
                // Changing the video is only allowed while it is running. This exception is logged
                // and rethrown by the catch below, with CommandEnd still called.
                if (VideoStreamingState != StreamingState.Running)
                {
                    throw new NotSupportedModeException("Video not running!");
                }

                IVideoCaptureParameter[] captureParameterArray = captureParameters.ToArray();

                requestInfo = _als.Instrument.ApplyCaptureParameters(captureParameterArray.ToArray(), _camera.CameraInfo);
                //QuickFix: Be sure that the characteristic parameters of the camera are updated correctly
                _opticsVersion = _als.Instrument.GetZoomStep(_camera.CameraInfo);

                // The request status is checked only after the optics version has been read again,
                // so _opticsVersion is refreshed even when the change is rejected.
                if (!requestInfo.IsOk)
                {
                    throw _als.MapToException(requestInfo.Status, requestInfo.ErrorInfo);
                }

            }
            catch (Exception exception)
            {
                _als.LogAndThrowException(Logger.GetMethodName(), exception, "", "");
            }
            finally
            {
                _als.CommandEnd();
            }
        }

        /// <summary>
        /// List capabilities of supported capture parameter
        /// </summary>
        /// <returns>Returns list of supported capture parameter types</returns>
        public override IEnumerable<CaptureParameterType> ListSupportedCaptureParameterTypes()
        {
            // The supported types are the image feature's list plus the three video types. A new
            // list is built on every call, so IsSupported queries the image feature each time it
            // is called.
            List<CaptureParameterType> supportedCaptureParameterTypes = ((ICameraFeature)_camera.featureImage).ListSupportedCaptureParameterTypes().ToList();
            supportedCaptureParameterTypes.Add(CaptureParameterType.VideoQuality);
            supportedCaptureParameterTypes.Add(CaptureParameterType.VideoDigitalZoom);
            supportedCaptureParameterTypes.Add(CaptureParameterType.VideoResolution);
            return supportedCaptureParameterTypes;
        }

        /// <summary>
        /// Method returns true when the kind of capture parameter is supported by the camera
        /// </summary>
        /// <param name="captureParameterType">The capture parameter type</param>
        /// <returns>True if supported, otherwise false</returns>
        public override bool IsSupported(CaptureParameterType captureParameterType)
        {
            return ListSupportedCaptureParameterTypes().Contains(captureParameterType);
        }

        /// <summary>
        /// Methoed creates a default capture parameters with its default value
        /// </summary>
        /// <param name="type">The capture parameter type</param>
        /// <returns>Returns a default capture parameter</returns>
        public override ICaptureParameter CreateCaptureParameter(CaptureParameterType type)
        {
            if (!IsSupported(type))
            {
                throw new ArgumentException("Unsupported capture parameter type.", "type");
            }

            switch (type)
            {
                case CaptureParameterType.VideoDigitalZoom:
                    int zoom;
                    // While the stream is not running, zoom step 1 is the default. While it is
                    // running, the default comes from GetOpticsVersion.
                    if (VideoStreamingState != StreamingState.Running)
                    {
                        zoom = 1;
                    }
                    else
                    {
                        zoom = _als.Instrument.GetZoomStep(_camera.CameraInfo);
                    }
                    return new CaptureParameterVideoDigitalZoom(_als.Instrument.GetCameraValues(_camera.CameraInfo), zoom);
                case CaptureParameterType.VideoQuality:
                    // The default video quality is 0.3 when the connection uses Cirronet, and 0.5
                    // otherwise.
                    return new CaptureParameterVideoQuality(_als.XnpConnection.UsesCirronet ? 0.3 : 0.5);
                case CaptureParameterType.ImageFormat:
                    return new CaptureParameterImageFormat(new[]
                    {
                        ImageFormatType.Jpeg
                    }, 0.95);
                case CaptureParameterType.VideoResolution:
                    return new CaptureParameterVideoResolution(new[]
                    {
                        CameraDefaults.DefaultLowResolution
                    }, CameraDefaults.DefaultLowResolution);
            }
            // Types that are supported but not handled above are created by the image feature of
            // the camera.
            return ((ICameraFeature)_camera.featureImage).CreateCaptureParameter(type);
        }
        #endregion
    }
}
