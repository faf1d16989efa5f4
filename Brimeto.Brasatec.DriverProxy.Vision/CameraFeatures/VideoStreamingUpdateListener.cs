/*
 * Receives video frames from the proxy, copies each one into an ImageCapture, and hands it to a
 * ProcessingQueue whose DoWork raises EventHandler. Unlike the panorama listeners, it does not
 * enqueue events on EventInvokeQueue; that property is used only to reach the sensor's error log.
 * The queue's MaxQueueSize is set to 2, and exceptions thrown by handlers are caught, logged and
 * passed to EventHandlerExceptionNotifier.
 */
namespace CameraFeatures
{
    using System;

    using Brimeto.Brasatec;
    using Brimeto.Brasatec.DriverProxy.Common.Bridge;
    using Brimeto.Brasatec.DriverProxy.Vision.Wrapper;
    using Brimeto.Brasatec.Interfaces.Vision.Video;

    internal class VideoStreamingUpdateListener : IVideoStreamingUpdateListenerProxy, IListenerBridge<VideoStreamingUpdateEventArgs>
    {
        private readonly ProcessingQueue<ImageCapture> invokeQueue;

        public VideoStreamingUpdateListener()
        {
            this.invokeQueue = new ProcessingQueue<ImageCapture>();
            // Limits how many captured frames can wait for handlers to 2; what happens to extra
            // frames is up to ProcessingQueue.
            this.invokeQueue.MaxQueueSize = 2;
            this.invokeQueue.DoWork += this.DoWork;
        }

        /// <summary>
        /// Runs once for each queued capture. EventHandler is read at that moment, so a handler
        /// removed after a frame was queued does not receive it.
        /// </summary>
        private void DoWork(object sender, ProcessingQueueEventArgs<ImageCapture> args)
        {
            try
            {
                var eventHandler = this.EventHandler;
                if (eventHandler == null)
                {
                    return;
                }

                eventHandler(this, new VideoStreamingUpdateEventArgs(args.Work));
            }
            catch (Exception exception)
            {
                // Handler exceptions are caught here so they do not leave the worker. Logging
                // relies on EventInvokeQueue having been set.
                this.EventInvokeQueue.Sensor.ErrorLog("EventHandler<" + typeof(VideoStreamingUpdateEventArgs).FullName + ">", exception, "Triggering Event handler with " + typeof(VideoStreamingUpdateEventArgs).FullName);
                EventHandlerExceptionNotifier.Instance.OnExceptionOccured(this, exception);
            }
        }

        public IEventInvokeQueue<VideoStreamingUpdateEventArgs> EventInvokeQueue
        {
            get;
            set;
        }

        public EventHandler<VideoStreamingUpdateEventArgs> EventHandler
        {
            get;
            set;
        }

        public override void videoStreamingUpdate(VideoStreamingUpdateEventProxy arg0)
        {
            // The capture is cloned because it is handled later by the queue, after this callback
            // has returned.
            var args = new ImageCapture(arg0.getImageCapture().clone());
            this.invokeQueue.QueueForWork(args);
        }
    }
}
