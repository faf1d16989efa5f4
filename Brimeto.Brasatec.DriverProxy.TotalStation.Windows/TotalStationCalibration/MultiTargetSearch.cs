/*
 * Adapts a device-side multi-target search proxy to the BrasatecMultiTargetSearchBase contract, so
 * callers work with interface enums and parameter objects while the actual calls go to
 * IBrasatecMultiTargetSearchProxy. SupportedTypes, CreateParameter, Search and CancelSearch each
 * first require the CachingSensor to report Connected, then translate values through mapping
 * tables and forward them to the proxy. Events are not stored here: each subscription goes to a
 * ListenerBridgeContainer, whose add and remove callbacks register a nested listener with the
 * proxy. Those listeners turn proxy callbacks into event args and put them on an
 * IEventInvokeQueue.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec;
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Search;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;
using Brimeto.Brasatec.Interfaces.TotalStation.Observations;
using Brimeto.Brasatec.Interfaces.TotalStation.Search;

namespace TotalStationCalibration
{
    internal class MultiTargetSearch : BrasatecMultiTargetSearchBase
    {
        /// <summary>
        /// Two-way table between the interface SearchState and the proxy SearchStateProxy. Only
        /// NotSearching and Searching are paired. The state listener uses MapValueToKey to read
        /// device states back through this table.
        /// </summary>
        private class SearchStateMapping : MappingTable<SearchStateMapping, Brimeto.Brasatec.Interfaces.TotalStation.Search.SearchState, Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.SearchStateProxy>
        {
            protected override void Fill()
            {
                Add(Brimeto.Brasatec.Interfaces.TotalStation.Search.SearchState.NotSearching, Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.SearchStateProxy.SS_NotSearching);
                Add(Brimeto.Brasatec.Interfaces.TotalStation.Search.SearchState.Searching, Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.SearchStateProxy.SS_Searching);
            }
        }
        /// <summary>
        /// Shared with all three listener containers, and its ConnectionState gates every property
        /// and method below.
        /// </summary>
        private readonly CachingSensor sensor;
        private readonly IBrasatecMultiTargetSearchProxy searchProxy;
        /// <summary>
        /// Filled lazily by SupportedTypes on its first connected call and returned as is
        /// afterwards, which is why it is not readonly.
        /// </summary>
        private List<SearchParameterType> supportedTypes;
        private readonly ListenerBridgeContainer<SearchStateChangedEventArgs, SearchStateChangedListener> stateChangedListeners;
        private readonly ListenerBridgeContainer<SearchObservationsEventArgs, SearchObservationsListener> observationsListeners;
        private readonly ListenerBridgeContainer<SearchProgressEventArgs, SearchProgressListener> progressListeners;

        public MultiTargetSearch(CachingSensor proxySensor, IBrasatecInterfaceProxy interfaceProxy)
        {
            sensor = proxySensor;
            // The search proxy is obtained once from the generic interface proxy, and every call
            // and listener registration below goes through it.
            searchProxy = IBrasatecMultiTargetSearchProxy.getBrasatecMultiTargetSearch(interfaceProxy);
            // Each container gets the sensor and a pair of callbacks that register or unregister a
            // nested listener with the search proxy. The lambdas read the searchProxy field, so it
            // must be assigned before they can run.
            stateChangedListeners = new ListenerBridgeContainer<SearchStateChangedEventArgs, SearchStateChangedListener>(sensor,
            value => searchProxy.addSearchStateChangedListener(value),
            value => searchProxy.removeSearchStateChangedListener(value));

            observationsListeners = new ListenerBridgeContainer<SearchObservationsEventArgs, SearchObservationsListener>(sensor,
            value => searchProxy.addSearchObservationsListener(value),
            value => searchProxy.removeSearchObservationsListener(value));

            progressListeners = new ListenerBridgeContainer<SearchProgressEventArgs, SearchProgressListener>(sensor,
            value => searchProxy.addSearchProgressListener(value),
            value => searchProxy.removeSearchProgressListener(value));
        }

        /// <summary>
        /// Subscriptions are passed straight to the container, which owns the bridging to the proxy
        /// listener. Unlike the operations below, there is no connection check here.
        /// </summary>
        public override event EventHandler<SearchStateChangedEventArgs> SearchStateChanged
        {
            add
            {
                stateChangedListeners.Add(value);
            }
            remove
            {
                stateChangedListeners.Remove(value);
            }
        }

        /// <summary>
        /// Same forwarding as SearchStateChanged, but into the observations container.
        /// </summary>
        public override event EventHandler<SearchObservationsEventArgs> NewSearchObservations
        {
            add
            {
                observationsListeners.Add(value);
            }
            remove
            {
                observationsListeners.Remove(value);
            }
        }

        /// <summary>
        /// Same forwarding as SearchStateChanged, but into the progress container.
        /// </summary>
        public override event EventHandler<SearchProgressEventArgs> NewSearchProgress
        {
            add
            {
                progressListeners.Add(value);
            }
            remove
            {
                progressListeners.Remove(value);
            }
        }

        /// <summary>
        /// The connection check runs before the cache lookup, so even a filled cache throws
        /// NotConnectedException while disconnected. On first use, the proxy's vector is converted
        /// element by element with SearchProxy.SearchParameterTypeMapping, keeping the order the
        /// device reports.
        /// </summary>
        protected override IEnumerable<SearchParameterType> SupportedTypes
        {
            get
            {
                if (sensor.ConnectionState != ConnectionState.Connected)
                {
                    throw new NotConnectedException();
                }

                if (supportedTypes != null)
                {
                    return supportedTypes;
                }

                SearchParameterTypeVector typeVector = searchProxy.listSupportedSearchParameterTypes();

                supportedTypes = new List<SearchParameterType>();
                foreach (SearchParameterTypeProxy typeProxy in typeVector)
                {
                    supportedTypes.Add(SearchProxy.SearchParameterTypeMapping.Map.MapValueToKey(typeProxy));
                }
                return supportedTypes;
            }
        }

        /// <summary>
        /// The device parameter is created from the mapped type before the switch picks the wrapper
        /// class, so each wrapper holds a proxy created for that same type. For example,
        /// SearchParameterType.View yields a SearchParameterViewAdapter that reads its starting
        /// view from that proxy. Types without a case raise ArgumentOutOfRangeException.
        /// </summary>
        public override ISearchParameter CreateParameter(SearchParameterType parameterType)
        {
            if (sensor.ConnectionState != ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }

            ISearchParameterProxy proxy = searchProxy.createParameter(SearchProxy.SearchParameterTypeMapping.Map.MapKeyToValue(parameterType));
            switch (parameterType)
            {
                case SearchParameterType.RelativeAngles:
                    return new RelativeAnglesSearchParameter(proxy);
                case SearchParameterType.HorizontalAngle:
                    return new HorizontalAngleSearchParameter(proxy);
                case SearchParameterType.AbsoluteAngles:
                    return new AbsoluteAnglesSearchParameter(proxy);
                case SearchParameterType.SearchMode:
                    return new SearchModeSearchParameter(proxy);
                case SearchParameterType.View:
                    return new SearchParameterViewAdapter(proxy);
                case SearchParameterType.TargetMode:
                    return new TargetModeSearchParameter(proxy);
                default:
                    throw new ArgumentOutOfRangeException("parameterType");
            }
        }

        /// <summary>
        /// Each item must implement IProxyObjectHolder, as SearchParameterViewAdapter does. The
        /// cast uses "as", so a foreign implementation or a null item becomes null and raises
        /// ArgumentException. The whole vector is built before search is called, so one bad item
        /// means nothing reaches the device. An empty sequence is forwarded as an empty vector.
        /// </summary>
        public override void Search(IEnumerable<ISearchParameter> parameter)
        {
            if (sensor.ConnectionState != ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }

            if (parameter == null)
            {
                throw new ArgumentNullException("parameter");
            }

            SearchParameterVector vector = new SearchParameterVector();
            foreach (IProxyObjectHolder<ISearchParameterProxy> searchParameter in from item in parameter select item as IProxyObjectHolder<ISearchParameterProxy>)
            {
                if (searchParameter == null)
                {
                    throw new ArgumentException("Unknown SearchParameter subclass", "parameter");
                }
                vector.Add(searchParameter.ProxyObject);
            }
            searchProxy.search(vector);
        }

        /// <summary>
        /// Cancellation reaches the proxy only while connected; otherwise NotConnectedException is
        /// thrown.
        /// </summary>
        public override void CancelSearch()
        {
            if (sensor.ConnectionState != ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }

            searchProxy.cancelSearch();
        }

        /// <summary>
        /// Implements the proxy listener interface, so the search proxy can call it, and
        /// IListenerBridge, whose EventInvokeQueue and EventHandler here are plain stored values.
        /// </summary>
        private class SearchStateChangedListener : ISearchStateChangedListenerProxy, IListenerBridge<SearchStateChangedEventArgs>
        {
            private IEventInvokeQueue<SearchStateChangedEventArgs> eventInvokeQueue;
            private EventHandler<SearchStateChangedEventArgs> eventHandler;

            public IEventInvokeQueue<SearchStateChangedEventArgs> EventInvokeQueue
            {
                get
                {
                    return eventInvokeQueue;
                }
                set
                {
                    eventInvokeQueue = value;
                }
            }

            public EventHandler<SearchStateChangedEventArgs> EventHandler
            {
                get
                {
                    return eventHandler;
                }
                set
                {
                    eventHandler = value;
                }
            }

            public SearchStateChangedListener()
            {
            }

            /// <summary>
            /// The queue is read into a local once, so the null check and Enqueue use the same
            /// reference even if the property is reassigned in between. With no queue, the callback
            /// is dropped. The proxy state is translated back through SearchStateMapping before it
            /// is queued.
            /// </summary>
            public override void searchStateChanged(SearchStateChangedEventProxy arg0)
            {
                IEventInvokeQueue<SearchStateChangedEventArgs> queue = EventInvokeQueue;
                if (queue == null)
                {
                    return;
                }

                queue.Enqueue(new SearchStateChangedEventArgs(SearchStateMapping.Map.MapValueToKey(arg0.getSearchState())));
            }
        }

        private class SearchObservationsListener : ISearchObservationsListenerProxy, IListenerBridge<SearchObservationsEventArgs>
        {
            private IEventInvokeQueue<SearchObservationsEventArgs> eventInvokeQueue;
            private EventHandler<SearchObservationsEventArgs> eventHandler;
            public IEventInvokeQueue<SearchObservationsEventArgs> EventInvokeQueue
            {
                get
                {
                    return eventInvokeQueue;
                }
                set
                {
                    eventInvokeQueue = value;
                }
            }

            public EventHandler<SearchObservationsEventArgs> EventHandler
            {
                get
                {
                    return eventHandler;
                }
                set
                {
                    eventHandler = value;
                }
            }

            public SearchObservationsListener()
            {
            }

            /// <summary>
            /// Same pattern as the state listener, except the proxy observation is converted by
            /// TotalStationMeasurement.ToObservationContainer before it is queued.
            /// </summary>
            public override void observationSearch(SearchObservationsEventProxy arg0)
            {
                IEventInvokeQueue<SearchObservationsEventArgs> queue = EventInvokeQueue;
                if (queue == null)
                {
                    return;
                }

                queue.Enqueue(new SearchObservationsEventArgs(TotalStationMeasurement.ToObservationContainer(arg0.getObservation())));
            }
        }

        private class SearchProgressListener : ISearchProgressListenerProxy, IListenerBridge<SearchProgressEventArgs>
        {
            private IEventInvokeQueue<SearchProgressEventArgs> eventInvokeQueue;
            private EventHandler<SearchProgressEventArgs> eventHandler;

            public IEventInvokeQueue<SearchProgressEventArgs> EventInvokeQueue
            {
                get
                {
                    return eventInvokeQueue;
                }
                set
                {
                    eventInvokeQueue = value;
                }
            }

            public EventHandler<SearchProgressEventArgs> EventHandler
            {
                get
                {
                    return eventHandler;
                }
                set
                {
                    eventHandler = value;
                }
            }

            public SearchProgressListener()
            {
            }

            /// <summary>
            /// The progress value from the proxy goes into SearchProgressEventArgs without any
            /// mapping.
            /// </summary>
            public override void searchProgressChanged(SearchProgressEventProxy arg0)
            {
                IEventInvokeQueue<SearchProgressEventArgs> queue = EventInvokeQueue;
                if (queue == null)
                {
                    return;
                }

                queue.Enqueue(new SearchProgressEventArgs(arg0.getSearchProgress()));
            }
        }
    }
}
