/*
 * Bridges the driver's target mode (cateye, foil or prism) to the common target-mode parameter
 * through a private mapping table. The constructor seeds the base with the driver's current mode
 * mapped to its common value. The TargetMode setter stores the common value and sends its mapped
 * proxy value to the driver, and UpdateFromProxy re-reads and maps the driver's mode without
 * writing back.
 */
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;
using Brimeto.Brasatec.Interfaces.TotalStation.Search;


namespace TotalStationCalibration
{
    class TargetModeSearchParameter : Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Search.SearchParameterTargetMode, IProxyObjectHolder<ISearchParameterProxy>
    {
        #region TargetMode Proxy -> TargetMode Common mapping
        /// <summary>
        /// Three pairs, and conversion in either direction relies on the value appearing here.
        /// </summary>
        private class TargetModeMapping : MappingTable<TargetModeMapping, TargetMode, TargetModeProxy> {
            protected override void Fill()
            {
                this.Add(TargetMode.Cateye, TargetModeProxy.TM_Cateye);
                this.Add(TargetMode.Foil, TargetModeProxy.TM_Foil);
                this.Add(TargetMode.Prism, TargetModeProxy.TM_Prism);
            }
        }
        #endregion TargetMode Proxy -> TargetMode Common mapping

        public TargetModeSearchParameter(ISearchParameterProxy proxyObject)
            : base(TargetModeMapping.Map.MapValueToKey(GetProxy(proxyObject).getTargetMode())
                )
        {
            this.ProxyObject = proxyObject;
        }
        private static ISearchParameterTargetModeProxy GetProxy(ISearchParameterProxy proxyObject)
        {
            return ISearchParameterProxy.getSearchParameterTargetMode(proxyObject);
        }
        #region properties
        public override TargetMode TargetMode
        {
            get { return base.TargetMode; }
            set {
                // The base is updated first, so if the mapping or the driver call fails, the base
                // already holds the new mode.
                base.TargetMode = value;
                GetProxy(ProxyObject).setTargetMode(TargetModeMapping.Map.MapKeyToValue(value));
            }
        }
        #endregion properties

        #region IProxyObjectHolder<ISearchParameterProxy> Members

        public ISearchParameterProxy ProxyObject { get; private set; }

        #endregion
        public void UpdateFromProxy()
        {
            base.TargetMode = TargetModeMapping.Map.MapValueToKey(GetProxy(this.ProxyObject).getTargetMode());
        }
    }
}
