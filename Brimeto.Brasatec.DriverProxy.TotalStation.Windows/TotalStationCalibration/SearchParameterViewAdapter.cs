/*
 * Wraps a device-side search parameter as a SearchParameterView, keeping the view in the base
 * class and writing changes through to the proxy. The nested SearchViewMapping translates the view
 * enums in both directions.
 */
using b = Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;
using i = Brimeto.Brasatec.Interfaces.TotalStation.Search;

namespace TotalStationCalibration
{
    internal class SearchParameterViewAdapter : Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Search.SearchParameterView, Brimeto.Brasatec.DriverProxy.Common.Bridge.IProxyObjectHolder<Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.ISearchParameterProxy>
    {
        private Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.ISearchParameterProxy proxy;
        /// <summary>
        /// The base is initialised with the view the proxy currently holds, so a new adapter starts
        /// in step with the device object.
        /// </summary>
        public SearchParameterViewAdapter(Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.ISearchParameterProxy proxyObject)
            : base(SearchViewMapping.Map.MapValueToKey(GetViewProxy(proxyObject).getSearchView()))
        {
            ProxyObject = proxyObject;
        }

        /// <summary>
        /// Fetches the view-specific interface from the generic proxy on every call; nothing is
        /// cached.
        /// </summary>
        private static b.ISearchParameterViewProxy GetViewProxy(b.ISearchParameterProxy proxyObject)
        {
            return b.ISearchParameterProxy.getSearchParameterView(proxyObject);
        }

        public override i.SearchView View
        {
            get { return base.View; }
            // The base value is set before the proxy call, so the local copy changes even if that
            // call throws.
            set
            {
                base.View = value;
                GetViewProxy(ProxyObject).setSearchView(SearchViewMapping.Map.MapKeyToValue(value));
            }
        }

        public b.ISearchParameterProxy ProxyObject
        {
            get
            {
                return proxy;
            }
            private set
            {
                proxy = value;
            }
        }

        /// <summary>
        /// Assigns base.View rather than View, so the value read from the proxy refreshes the local
        /// copy without being written back.
        /// </summary>
        public void UpdateFromProxy()
        {
            base.View = SearchViewMapping.Map.MapValueToKey(GetViewProxy(ProxyObject).getSearchView());
        }

        private class SearchViewMapping : Brimeto.Brasatec.DriverCommon.MappingTable<SearchViewMapping, i.SearchView, Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.SearchViewProxy>
        {
            protected override void Fill()
            {
                Add(i.SearchView.Small, Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.SearchViewProxy.SV_SmallView);
                Add(i.SearchView.Wide, Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.SearchViewProxy.SV_WideView);
                Add(i.SearchView.WideAndSmall, Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.SearchViewProxy.SV_WideAndSmallView);
            }
        }
    }
}
