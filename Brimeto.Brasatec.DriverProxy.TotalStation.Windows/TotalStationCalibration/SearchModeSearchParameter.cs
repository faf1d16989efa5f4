/*
 * Exposes the driver's search mode as the common search-mode parameter, translating enum values
 * through a private two-way mapping table. Construction reads both the supported modes and the
 * current mode from the proxy and converts them to common values. Setting Mode stores the common
 * value and sends the mapped proxy value to the driver, and UpdateFromProxy maps the driver's
 * current mode back without writing anything.
 */
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.Interfaces.TotalStation.Search;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;

namespace TotalStationCalibration
{
    class SearchModeSearchParameter : Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Search.SearchParameterMode, IProxyObjectHolder<ISearchParameterProxy>
    {
        #region SearchMode TotalStationProxy -> SearchMode Common mapping
        /// <summary>
        /// Pairs each common SearchMode with its proxy counterpart; MapKeyToValue converts common
        /// to proxy and MapValueToKey converts proxy to common, so both directions depend on these
        /// four Add calls.
        /// </summary>
        private class SearchModeMapping : MappingTable<SearchModeMapping, SearchMode, SearchModeProxy>
        {
            protected override void Fill()
        {
            this.Add(SearchMode.CoarseAndFineTargetSearch, SearchModeProxy.SM_CoarseAndFine);
            this.Add(SearchMode.CoarseTargetSearch, SearchModeProxy.SM_Coarse);
            this.Add(SearchMode.Download, SearchModeProxy.SM_Download);
            this.Add(SearchMode.TargetByTargetSearch, SearchModeProxy.SM_TargetByTarget);
            }
        }
        #endregion SearchMode TotalStationProxy -> SearchMode Common mapping
        #region properties
        public override SearchMode Mode
        {
            get { return base.Mode; }
            set {
                base.Mode = value;
                GetSearchModeProxy(this.ProxyObject).setSearchMode(SearchModeMapping.Map.MapKeyToValue(value));
                }
        }
        #endregion properties
        #region c'tor
        /// <summary>
        /// listSupportedSearchModes is called once here, but Enumerable.Select is deferred, so the
        /// mapping lambda runs only when the base enumerates the sequence, and again on each
        /// further enumeration.
        /// </summary>
        public SearchModeSearchParameter(ISearchParameterProxy proxyObject)
            : base(System.Linq.Enumerable.Select(GetSearchModeProxy(proxyObject).listSupportedSearchModes(), mode => SearchModeMapping.Map.MapValueToKey(mode)),
                SearchModeMapping.Map.MapValueToKey(GetSearchModeProxy(proxyObject).getSearchMode())
                )
        {
            this.ProxyObject = proxyObject;

        }
        private static ISearchParameterModeProxy GetSearchModeProxy(ISearchParameterProxy proxyObject)
        {
            return ISearchParameterProxy.getSearchParameterMode(proxyObject);
        }
        #endregion c'tor
        #region IProxyObjectHolder<ISearchParameterProxy> Members

        public ISearchParameterProxy ProxyObject { get; private set; }

        #endregion
        public void UpdateFromProxy()
        {
            base.Mode = SearchModeMapping.Map.MapValueToKey(
                GetSearchModeProxy(this.ProxyObject).getSearchMode());
        }
    }
}
