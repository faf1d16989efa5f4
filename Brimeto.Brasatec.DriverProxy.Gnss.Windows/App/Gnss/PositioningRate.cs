/*
 * Presents a driver-side position-rate proxy as a PositioningParameterRate. The constructor
 * collects the supported rates through PositionRateMap and reads the current rate. Rate
 * assignments update the local value first and then the proxy, while UpdateFromProxy refreshes the
 * local value without writing back.
 */
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Positioning;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;
using Brimeto.Brasatec.Interfaces.Gnss;

namespace App.Gnss
{
    internal class PositioningRate : PositioningParameterRate, IProxyObjectHolder<IPositioningParameterProxy>
    {
        #region constructor

        private static IEnumerable<PositionRate> getProxyValues(IPositioningParameterRateProxy parameterProxy)
        {
            foreach (var proxyObservation in parameterProxy.listSupportedPositionRates())
            {
                yield return PositionRateMap.Map.MapValueToKey(proxyObservation);
            }
        }

        /// <summary>
        /// The supported rates are read from the argument, because ProxyObject is assigned only
        /// after the base constructor returns; ToArray materialises the lazy sequence there.
        /// </summary>
        public PositioningRate(IPositioningParameterProxy proxyObject)
            : base(getProxyValues(IPositioningParameterProxy.getPositioningParameterRate(proxyObject)).ToArray())
        {
            ProxyObject = proxyObject;
            UpdateFromProxy();
        }

        #endregion

        #region PositioningParameterRate implementation

        public override PositionRate Rate
        {
            get => base.Rate;
            set
            {
                base.Rate = value;
                InternalProxy.setRate(PositionRateMap.Map.MapKeyToValue(value));
            }
        }

        #endregion

        #region IProxyObjectHolder<IPositioningParameterProxy> implementation

        public IPositioningParameterProxy ProxyObject { get; private set; }

        public void UpdateFromProxy()
        {
            // Sets base.Rate directly and bypasses the overriding setter, so a refresh never
            // triggers setRate.
            base.Rate = PositionRateMap.Map.MapValueToKey(InternalProxy.getRate());
        }
        #endregion

        #region private

        /// <summary>
        /// Fetched from ProxyObject on each access; because its setter is private, ProxyObject
        /// stays fixed after construction.
        /// </summary>
        private IPositioningParameterRateProxy InternalProxy => IPositioningParameterProxy.getPositioningParameterRate(ProxyObject);

        #endregion
    }
}
