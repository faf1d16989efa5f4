/*
 * Receives streaming-state callbacks from the proxy layer and queues them as
 * StreamingStateChangedEventArgs. The proxy state is translated to the public StreamingState
 * through StreamingStateMap. The queue and the handler are both plain settable properties; the
 * callback path uses only the queue, so callbacks that arrive before a queue is assigned are
 * dropped.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Bridge.Features
{
    using System;
    using DriverCommon;
    using Brimeto.Brasatec.Interfaces;
    using Wrapper;

    public class StreamingStateListener : IStreamingStateChangedListenerProxy, IListenerBridge<StreamingStateChangedEventArgs>
    {
        public class StreamingStateMap : MappingTable<StreamingStateMap, StreamingState, StreamingStateProxy>
        {
        }

        private IEventInvokeQueue<StreamingStateChangedEventArgs> eventInvokeQueue;
        private EventHandler<StreamingStateChangedEventArgs> cachedEventHandler;

        public IEventInvokeQueue<Interfaces.StreamingStateChangedEventArgs> EventInvokeQueue
        {
            get
            {
                return this.eventInvokeQueue;
            }
            set
            {
                this.eventInvokeQueue = value;
            }
        }

        public EventHandler<Interfaces.StreamingStateChangedEventArgs> EventHandler
        {
            get
            {
                return this.cachedEventHandler;
            }
            set
            {
                this.cachedEventHandler = value;
            }
        }

        public override void streamingStateChanged(StreamingStateChangedEventProxy arg0)
        {
            // The property is read once into a local, so the null check and Enqueue use the same
            // queue even if it is reassigned in between.
            var currentEventHandler = EventInvokeQueue;
            if (currentEventHandler == null)
            {
                return;
            }

            // Enqueuing hands the event to the queue instead of invoking a handler on the proxy's
            // callback thread.
            currentEventHandler.Enqueue(new StreamingStateChangedEventArgs(StreamingStateMap.Map.MapValueToKey(arg0.getStreamingState())));
        }   
    }
}
