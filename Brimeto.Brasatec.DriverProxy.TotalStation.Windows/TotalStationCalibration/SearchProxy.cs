using System;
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
using Brimeto.Brasatec.Interfaces.TotalStation.Targets;

namespace TotalStationCalibration
{
    /// <summary>
    /// Target search through the native driver, with one search parameter per search; state
    /// changes and found targets are raised on the sensor's event queue.
    /// </summary>
    internal class SearchProxy : BrasatecSearchBase
    {
        /// <summary>
        /// The search parameter kinds; the multi-target search shares this table.
        /// </summary>
        internal class SearchParameterTypeMapping : MappingTable<SearchParameterTypeMapping, SearchParameterType, SearchParameterTypeProxy>
        {
            protected override void Fill()
            {
                Add(SearchParameterType.RelativeAngles, SearchParameterTypeProxy.SPT_RelativeAngles);
                Add(SearchParameterType.HorizontalAngle, SearchParameterTypeProxy.SPT_HorizontalAngle);
                Add(SearchParameterType.AbsoluteAngles, SearchParameterTypeProxy.SPT_AbsoluteAngles);
                Add(SearchParameterType.SearchMode, SearchParameterTypeProxy.SPT_SearchMode);
                Add(SearchParameterType.View, SearchParameterTypeProxy.SPT_SearchView);
                Add(SearchParameterType.TargetMode, SearchParameterTypeProxy.SPT_TargetMode);
            }
        }

        private class SearchStateMapping : MappingTable<SearchStateMapping, SearchState, SearchStateProxy>
        {
            protected override void Fill()
            {
                Add(SearchState.NotSearching, SearchStateProxy.SS_NotSearching);
                Add(SearchState.Searching, SearchStateProxy.SS_Searching);
            }
        }

        private readonly ProxySensor sensor;
        private readonly IBrasatecSearchProxy searchProxy;
        private readonly ListenerBridgeContainer<SearchStateChangedEventArgs, SearchStateChangedListener> stateChangedListeners;
        private readonly ListenerBridgeContainer<SearchObservationsEventArgs, SearchObservationsListener> observationsListeners;

        public SearchProxy(ProxySensor proxySensor, IBrasatecInterfaceProxy interfaceProxy)
        {
            sensor = proxySensor;
            searchProxy = IBrasatecSearchProxy.getBrasatecSearch(interfaceProxy);
            stateChangedListeners = new ListenerBridgeContainer<SearchStateChangedEventArgs, SearchStateChangedListener>(sensor,
                value => searchProxy.addSearchStateChangedListener(value),
                value => searchProxy.removeSearchStateChangedListener(value));
            observationsListeners = new ListenerBridgeContainer<SearchObservationsEventArgs, SearchObservationsListener>(sensor,
                value => searchProxy.addSearchObservationsListener(value),
                value => searchProxy.removeSearchObservationsListener(value));
        }

        public override event EventHandler<SearchStateChangedEventArgs> SearchStateChanged
        {
            add { stateChangedListeners.Add(value); }
            remove { stateChangedListeners.Remove(value); }
        }

        public override event EventHandler<SearchObservationsEventArgs> NewSearchObservations
        {
            add { observationsListeners.Add(value); }
            remove { observationsListeners.Remove(value); }
        }

        public override SearchState SearchState
        {
            get
            {
                CheckConnected();
                return SearchStateMapping.Map.MapValueToKey(searchProxy.getSearchState());
            }
        }

        public override IEnumerable<SearchParameterType> ListSupportedParameterTypes()
        {
            CheckConnected();
            return searchProxy.listSupportedSearchParameterTypes().Where(SearchParameterTypeMapping.Map.HasKeyForValue).Select(SearchParameterTypeMapping.Map.MapValueToKey).ToList();
        }

        public override ISearchParameter CreateParameter(SearchParameterType parameterType)
        {
            CheckConnected();
            ISearchParameterProxy proxy = searchProxy.createParameter(SearchParameterTypeMapping.Map.MapKeyToValue(parameterType));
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

        public override bool IsTargetSupported(ITarget target)
        {
            var targetHolder = target as IProxyObjectHolder<ITargetProxy>;
            if (targetHolder == null)
            {
                throw new ArgumentException("Unknown Target subclass", "target");
            }

            CheckConnected();
            return searchProxy.isTargetSupported(targetHolder.ProxyObject);
        }

        public override void Search(ISearchParameter parameter)
        {
            var parameterHolder = parameter as IProxyObjectHolder<ISearchParameterProxy>;
            if (parameterHolder == null)
            {
                throw new ArgumentException("Unknown SearchParameter subclass", "parameter");
            }

            CheckConnected();
            searchProxy.search(parameterHolder.ProxyObject);
        }

        public override void CancelSearch()
        {
            CheckConnected();
            searchProxy.cancelSearch();
        }

        private void CheckConnected()
        {
            if (sensor.ConnectionState != ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }
        }

        private class SearchStateChangedListener : ISearchStateChangedListenerProxy, IListenerBridge<SearchStateChangedEventArgs>
        {
            public IEventInvokeQueue<SearchStateChangedEventArgs> EventInvokeQueue { get; set; }

            public EventHandler<SearchStateChangedEventArgs> EventHandler { get; set; }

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
            public IEventInvokeQueue<SearchObservationsEventArgs> EventInvokeQueue { get; set; }

            public EventHandler<SearchObservationsEventArgs> EventHandler { get; set; }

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
    }
}
