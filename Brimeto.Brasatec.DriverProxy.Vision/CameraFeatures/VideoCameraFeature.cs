/*
 * Adapts a video proxy object to the public ICameraFeatureVideo interface. Two events are bridged
 * to proxy listeners through ListenerBridgeContainer. The streaming state is read from the proxy
 * and mapped back through the table nested in StreamingStateListener. Start, change and stop are
 * forwarded to the proxy after the parameters are null-checked and converted, and each Begin/End
 * pair runs the matching synchronous method through AsyncHelper.
 */
namespace CameraFeatures
{
    using System;
    using System.Collections.Generic;

    using Brimeto.Brasatec.DriverCommon;
    using Brimeto.Brasatec.DriverProxy.Common.Bridge;
    using Brimeto.Brasatec.DriverProxy.Common.Bridge.Features;
    using Brimeto.Brasatec.DriverProxy.Vision.Wrapper;
    using Brimeto.Brasatec.Interfaces;
    using Brimeto.Brasatec.Interfaces.Vision.Camera;
    using Brimeto.Brasatec.Interfaces.Vision.CaptureParameter;
    using Brimeto.Brasatec.Interfaces.Vision.Video;

    internal class VideoCameraFeature : CameraFeatureAdapter, ICameraFeatureVideo
    {
        private readonly ICameraFeatureVideoProxy proxy;

        /// <summary>
        /// The update listener type is the separate VideoStreamingUpdateListener class, which
        /// dispatches frames through its own processing queue.
        /// </summary>
        private readonly ListenerBridgeContainer<VideoStreamingUpdateEventArgs, VideoStreamingUpdateListener> videoStreamingUpdateListeners;
        private readonly ListenerBridgeContainer<StreamingStateChangedEventArgs, StreamingStateListener> videoStreamingStateChangedListeners;

        public VideoCameraFeature(ProxySensor proxySensor, ICameraFeatureVideoProxy proxy)
            : base(CameraFeatureType.Video, proxy)
        {
            this.proxy = proxy;
            videoStreamingUpdateListeners = new ListenerBridgeContainer<VideoStreamingUpdateEventArgs, VideoStreamingUpdateListener>(proxySensor, proxy.addVideoStreamingUpdateListener, proxy.removeVideoStreamingUpdateListener);
            videoStreamingStateChangedListeners = new ListenerBridgeContainer<StreamingStateChangedEventArgs, StreamingStateListener>(proxySensor, proxy.addStreamingStateChangedListener, proxy.removeStreamingStateChangedListener);
        }

        public event EventHandler<VideoStreamingUpdateEventArgs> VideoUpdate
        {
            add { videoStreamingUpdateListeners.Add(value); }
            remove { videoStreamingUpdateListeners.Remove(value); }
        }

        public event EventHandler<StreamingStateChangedEventArgs> VideoStreamingStateChanged
        {
            add { videoStreamingStateChangedListeners.Add(value); }
            remove { videoStreamingStateChangedListeners.Remove(value); }
        }

        public StreamingState VideoStreamingState
        {
            // The state mapping table is nested inside StreamingStateListener and reused here, in
            // the value-to-key direction.
            get { return StreamingStateListener.StreamingStateMap.Map.MapValueToKey(this.proxy.getVideoStreamingState()); }
        }

        public void StartVideo(IEnumerable<IVideoCaptureParameter> captureParameters)
        {
            // A null sequence is rejected with the parameter name. An empty sequence passes and is
            // converted as-is.
            if (captureParameters == null)
            {
                throw new ArgumentNullException("captureParameters");
            }

            this.proxy.startVideo(CameraAdapter.ToProxyVector(captureParameters));
        }

        public IAsyncResult BeginStartVideo(
            IEnumerable<IVideoCaptureParameter> videoCaptureParameters,
            AsyncCallback callback,
            object state)
        {
            // The lambda captures the parameters so AsyncHelper gets an action with no arguments.
            // The null check inside StartVideo runs in that action, so BeginStartVideo itself does
            // not reject null.
            return AsyncHelper.BeginMethod(
                () =>
                    {
                        this.StartVideo(videoCaptureParameters);
                    },
                callback,
                state);
        }

        public void EndStartVideo(IAsyncResult asyncResult)
        {
            AsyncHelper.EndMethod(asyncResult);
        }

        public void StopVideo()
        {
            this.proxy.stopVideo();
        }

        public IAsyncResult BeginStopVideo(AsyncCallback callback, object state)
        {
            return AsyncHelper.BeginMethod(this.StopVideo, callback, state);
        }

        public void EndStopVideo(IAsyncResult asyncResult)
        {
            AsyncHelper.EndMethod(asyncResult);
        }

        /// <summary>
        /// Same check and conversion as StartVideo, but calls changeVideo on the proxy.
        /// </summary>
        public void ChangeVideo(IEnumerable<IVideoCaptureParameter> captureParameters)
        {
            if (captureParameters == null)
            {
                throw new ArgumentNullException("captureParameters");
            }

            this.proxy.changeVideo(CameraAdapter.ToProxyVector(captureParameters));
        }

        public IAsyncResult BeginChangeVideo(IEnumerable<IVideoCaptureParameter> captureParameters, AsyncCallback callback, object state)
        {
            // Same wrapping as BeginStartVideo, so a null argument is only checked when the action
            // runs.
            return AsyncHelper.BeginMethod(
                () =>
                {
                    this.ChangeVideo(captureParameters);
                },
                callback,
                state);
        }

        public void EndChangeVideo(IAsyncResult asyncResult)
        {
            AsyncHelper.EndMethod(asyncResult);
        }
    }
}
