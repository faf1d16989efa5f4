/*
 * Translates between the driver's measurement mode and the proxy's mode enum. A nested
 * MappingTable pairs the two. The Mode setter maps the key to its proxy value before passing it
 * on, and UpdateFromProxy maps the proxy's mode back. The constructor reads nothing from the
 * proxy, so Mode reflects the proxy only after UpdateFromProxy has been called or a value has been
 * set.
 */
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;
using Brimeto.Brasatec.DriverCommon;
using Brasatec = Brimeto.Brasatec;

namespace TotalStationCalibration
{
    internal class MeasurementSpeedBridge : Brasatec.DriverCommon.Interfaces.TotalStation.Observations.MeasurementParameterSpeed, IProxyObjectHolder<IMeasurementParameterProxy>
    {
        public MeasurementSpeedBridge(IMeasurementParameterProxy proxyObject)
        {
            ProxyObject = proxyObject;
        }

        /// <summary>
        /// The table holds exactly two pairs, Coarse with MM_Coarse and Fine with MM_Fine; other
        /// modes have no entry here.
        /// </summary>
        private class MeasurementModeMap : MappingTable<MeasurementModeMap, Brasatec.Interfaces.TotalStation.Observations.MeasurementMode, MeasurementModeProxy>
        {
            protected override void Fill()
            {
                Add(Brasatec.Interfaces.TotalStation.Observations.MeasurementMode.Coarse, MeasurementModeProxy.MM_Coarse);
                Add(Brasatec.Interfaces.TotalStation.Observations.MeasurementMode.Fine, MeasurementModeProxy.MM_Fine);
            }
        }

        public override Brasatec.Interfaces.TotalStation.Observations.MeasurementMode Mode
        {
            get
            {
                return base.Mode;
            }
            set
            {
                base.Mode = value;
                // Setting Fine, for example, stores Fine locally and then sends MM_Fine to the
                // proxy's mode parameter.
                IMeasurementParameterProxy.getMeasurementParameterMode(ProxyObject).setMode(MeasurementModeMap.Map.MapKeyToValue(value));
            }
        }

        #region IProxyObjectHolder<IMeasurementParameterProxy> members

        public IMeasurementParameterProxy ProxyObject { get; private set; }

        public void UpdateFromProxy()
        {
            // This runs the reverse lookup, so an MM_Coarse reading from the proxy becomes Coarse;
            // it is assigned through base so nothing is sent back.
            base.Mode = MeasurementModeMap.Map.MapValueToKey(IMeasurementParameterProxy.getMeasurementParameterMode(ProxyObject).getMode());
        }

        #endregion
    }
}
