/*
 * Adapts a panorama proxy object to the public ICameraFeaturePanorama interface. Subscriptions to
 * the three public events go to ListenerBridgeContainer instances, which are given the proxy's
 * matching add and remove methods along with one of the nested listener types. Each listener turns
 * the proxy callback payload into public event args and enqueues them on its EventInvokeQueue.
 * Start, stop and estimate convert capture parameters with CameraAdapter.ToProxyVector and call
 * the proxy directly, and the Begin/End pairs wrap those same synchronous methods with
 * AsyncHelper. State values are translated through PanoramaStateMapping, and estimates through
 * ConvertPanoramaEstimate, both by the property and by the listeners.
 */
namespace CameraFeatures
{
    using System;
    using System.Collections.Generic;

    using Brimeto.Brasatec.DriverCommon;
    using Brimeto.Brasatec.DriverProxy.Common.Bridge;
    using Brimeto.Brasatec.DriverProxy.Vision.Wrapper;
    using Brimeto.Brasatec.Interfaces.Vision.Camera;
    using Brimeto.Brasatec.Interfaces.Vision.CaptureParameter;
    using Brimeto.Brasatec.Interfaces.Vision.Panorama;

    internal class PanoramaCameraFeature : CameraFeatureAdapter, ICameraFeaturePanorama
    {
        /// <summary>
        /// Target of every call in this class; the same object is also passed to the base adapter
        /// as the feature's proxy.
        /// </summary>
        private readonly ICameraFeaturePanoramaProxy proxy;

        /// <summary>
        /// Each container links the subscribers of one public event to the proxy-side listener of
        /// the matching nested type; all three are created once, in the constructor.
        /// </summary>
        private readonly ListenerBridgeContainer<PanoramaStateChangedEventArgs, PanoramaStateListener> panoramaStateListener;
        private readonly ListenerBridgeContainer<PanoramaUpdateEventArgs, PanoramaImageListener> panoramaImageListener;
        private readonly ListenerBridgeContainer<PanoramaStatusUpdateEventArgs, PanoramaStatusListener> panoramaStatusListener;

        /// <summary>
        /// Holds the parameters of the most recent StartPanorama call. It is assigned before the
        /// proxy is called, so it keeps them even if the proxy call throws.
        /// </summary>
        private IEnumerable<IPanoramicCaptureParameter> captureParameters;
        
        public PanoramaCameraFeature(ProxySensor proxySensor, ICameraFeaturePanoramaProxy proxyObject)
            : base(CameraFeatureType.Panoramic, proxyObject)
        {
            this.proxy = proxyObject;

            // The sensor and the proxy's add and remove methods are passed as delegates, so
            // registering the listener with the proxy is left to the container.
            this.panoramaImageListener = new ListenerBridgeContainer<PanoramaUpdateEventArgs, PanoramaImageListener>(proxySensor, proxy.addPanoramaImageListener, proxy.removePanoramaImageListener);
            this.panoramaStateListener = new ListenerBridgeContainer<PanoramaStateChangedEventArgs, PanoramaStateListener>(proxySensor, proxy.addPanoramaStateListener, proxy.removePanoramaStateListener);
            this.panoramaStatusListener = new ListenerBridgeContainer<PanoramaStatusUpdateEventArgs, PanoramaStatusListener>(proxySensor, proxy.addPanoramaStatusListener, proxy.removePanoramaStatusListener);
        }

        /// <summary>
        /// Add and remove go straight to the container; the class keeps no delegate field of its
        /// own.
        /// </summary>
        public event EventHandler<PanoramaStateChangedEventArgs> PanoramaStateChanged
        {
            add { panoramaStateListener.Add(value); }
            remove { panoramaStateListener.Remove(value); }
        }

        public event EventHandler<PanoramaUpdateEventArgs> PanoramaImage
        {
            add { panoramaImageListener.Add(value); }
            remove { panoramaImageListener.Remove(value); }
        }

        public event EventHandler<PanoramaStatusUpdateEventArgs> PanoramaStatusUpdate
        {
            add { panoramaStatusListener.Add(value); }
            remove { panoramaStatusListener.Remove(value); }
        }

        public PanoramaState State
        {
            // Reads the proxy's enum value and maps it back to the public PanoramaState through
            // the reverse lookup in PanoramaStateMapping.
            get { return PanoramaStateMapping.Map.MapValueToKey(proxy.getPanoramaState()); }
        }

        public void StartPanorama(IEnumerable<IPanoramicCaptureParameter> captureParameters)
        {
            this.captureParameters = captureParameters;

            // The parameter sequence is converted to the proxy's vector type before the call.
            proxy.startPanorama(CameraAdapter.ToProxyVector(captureParameters));
        }

        /// <summary>
        /// Passes StartPanorama and its argument to AsyncHelper; EndStartPanorama completes the
        /// operation through AsyncHelper.EndMethod with the returned IAsyncResult.
        /// </summary>
        public IAsyncResult BeginStartPanorama(IEnumerable<IPanoramicCaptureParameter> captureParameters, AsyncCallback callback, object state)
        {
            return AsyncHelper.BeginMethod(StartPanorama, captureParameters, callback, state);
        }

        /// <summary>
        /// Same as the overload above, with null as the async state object.
        /// </summary>
        public IAsyncResult BeginStartPanorama(IEnumerable<IPanoramicCaptureParameter> captureParameters, AsyncCallback callback)
        {
            return BeginStartPanorama(captureParameters, callback, null);
        }

        public void EndStartPanorama(IAsyncResult asyncResult)
        {
            AsyncHelper.EndMethod(asyncResult);
        }

        public void StopPanorama()
        {
            proxy.stopPanorama();
        }

        /// <summary>
        /// Same Begin/End pattern as starting, but the wrapped method takes no argument.
        /// </summary>
        public IAsyncResult BeginStopPanorama(AsyncCallback callback, object state)
        {
            return AsyncHelper.BeginMethod(StopPanorama, callback, state);
        }

        public IAsyncResult BeginStopPanorama(AsyncCallback callback)
        {
            return BeginStopPanorama(callback, null);
        }

        public void EndStopPanorama(IAsyncResult asyncResult)
        {
            AsyncHelper.EndMethod(asyncResult);
        }

        /// <summary>
        /// Converts the parameters like StartPanorama but does not store them in the
        /// captureParameters field; the proxy's result is turned into the public type by
        /// ConvertPanoramaEstimate.
        /// </summary>
        public IPanoramaEstimate EstimatePanorama(IEnumerable<IPanoramicCaptureParameter> captureParameters)
        {
            return ConvertPanoramaEstimate(proxy.estimatePanorama(CameraAdapter.ToProxyVector(captureParameters)));
        }

        /// <summary>
        /// Copies the image counts and turns the three time values into TimeSpan with FromSeconds,
        /// so they are read as seconds; for example, a remaining time of 12.5 becomes 12.5 seconds.
        /// It is static so the nested status listener can call it too.
        /// </summary>
        private static IPanoramaEstimate ConvertPanoramaEstimate(IPanoramaEstimateProxy panoramaEstimateProxy)
        {
            var timeEstimateProxy = panoramaEstimateProxy.getTimeEstimate();
            return new Brimeto.Brasatec.DriverCommon.Interfaces.Vision.Panorama.PanoramaEstimate(
                panoramaEstimateProxy.getImagesCompleted(), 
                panoramaEstimateProxy.getImagesTotal(), 
                new Brimeto.Brasatec.Interfaces.Utilities.Time.TimeEstimate(
                    TimeSpan.FromSeconds(timeEstimateProxy.getTimeElapsed()),
                    TimeSpan.FromSeconds(timeEstimateProxy.getTimeRemaining()),
                    TimeSpan.FromSeconds(timeEstimateProxy.getPredictedDuration())));
        }

        /// <summary>
        /// Two-way table between the public PanoramaState and PanoramaStateProxy. Fill adds the two
        /// rows, and both the State property and the state listener read the table in the
        /// value-to-key direction.
        /// </summary>
        private class PanoramaStateMapping : MappingTable<PanoramaStateMapping, PanoramaState, PanoramaStateProxy>
        {
            protected override void Fill()
            {
                Add(PanoramaState.PanoramaNotRunning, PanoramaStateProxy.Panorama_NotRunning);
                Add(PanoramaState.PanoramaRunning, PanoramaStateProxy.Panorama_Running);
            }
        }

        /// <summary>
        /// Proxy-side listener for state changes. Its two properties are set from outside; this
        /// class only reads EventInvokeQueue.
        /// </summary>
        private class PanoramaStateListener : IPanoramaStateListenerProxy, IListenerBridge<PanoramaStateChangedEventArgs>
        {
            public IEventInvokeQueue<PanoramaStateChangedEventArgs> EventInvokeQueue
            {
                get;
                set;
            }

            public EventHandler<PanoramaStateChangedEventArgs> EventHandler
            {
                get;
                set;
            }

            public override void onPanoramaStateChange(PanoramaStateUpdateEventProxy panoramaStateUpdate)
            {
                // The property is copied to a local first, so a change between the null check and
                // the use cannot cause a null reference. With no queue, the callback is dropped.
                var invoker = this.EventInvokeQueue;
                if (invoker == null)
                {
                    return;
                }

                // The event args are given to the queue; EventHandler is not invoked directly from
                // inside the proxy callback.
                invoker.Enqueue(new PanoramaStateChangedEventArgs(PanoramaStateMapping.Map.MapValueToKey(panoramaStateUpdate.getState())));
            }
        }

        private class PanoramaImageListener : IPanoramaImageListenerProxy, IListenerBridge<PanoramaUpdateEventArgs>
        {
            public IEventInvokeQueue<PanoramaUpdateEventArgs> EventInvokeQueue
            {
                get;
                set;
            }

            public EventHandler<PanoramaUpdateEventArgs> EventHandler
            {
                get;
                set;
            }

            public override void onPanoramaUpdate(PanoramaUpdateEventProxy panoramaUpdate)
            {
                var invoker = this.EventInvokeQueue;
                if (invoker == null)
                {
                    return;
                }

                // The proxy capture is wrapped through ImageFeature.CreateCapture and paired with
                // the image index the proxy reports.
                invoker.Enqueue(new PanoramaUpdateEventArgs(ImageFeature.CreateCapture(panoramaUpdate.getCapture()), panoramaUpdate.getImageIndex()));
            }
        }

        private class PanoramaStatusListener : IPanoramaStatusListenerProxy, IListenerBridge<PanoramaStatusUpdateEventArgs>
        {
            public IEventInvokeQueue<PanoramaStatusUpdateEventArgs> EventInvokeQueue
            {
                get;
                set;
            }

            public EventHandler<PanoramaStatusUpdateEventArgs> EventHandler
            {
                get;
                set;
            }

            public override void onPanoramaStatusChange(PanoramaStatusUpdateEventProxy panoramaStatusUpdate)
            {
                var invoker = this.EventInvokeQueue;
                if (invoker == null)
                {
                    return;
                }

                // Reuses ConvertPanoramaEstimate, so status updates carry the same estimate type
                // as EstimatePanorama returns.
                invoker.Enqueue(new PanoramaStatusUpdateEventArgs(ConvertPanoramaEstimate(panoramaStatusUpdate.getEstimate())));
            }
        }
    }
}
