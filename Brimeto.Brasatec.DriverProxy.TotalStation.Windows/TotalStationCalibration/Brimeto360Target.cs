/*
 * Adds check-id mode access to the PrismIdTarget wrapper by taking the Brimeto360 view of the held
 * proxy and translating modes through CheckIdModeMapping in both directions.
 */
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;
using Brimeto.Brasatec.Interfaces.TotalStation.Targets;

namespace TotalStationCalibration
{
    internal class Brimeto360Target : PrismIdTarget, IBrimeto360Target
    {
        protected internal Brimeto360Target(ITargetProxy proxyObject, TargetType targetType)
            : base(proxyObject, targetType)
        {
        }

        public Brimeto360CheckIdMode CheckIdMode
        {
            // Each read and each write asks the proxy afresh; nothing is cached in this wrapper.
            get { return CheckIdModeMapping.Map.MapValueToKey(ITargetProxy.getBrimeto360Target(ProxyObject).getCheckIdMode()); }
            set { ITargetProxy.getBrimeto360Target(ProxyObject).setCheckIdMode(CheckIdModeMapping.Map.MapKeyToValue(value)); }
        }

        public IEnumerable<Brimeto360CheckIdMode> ListSupportedCheckIdModes()
        {
            // The vector is fetched now, but its modes are mapped lazily when the caller
            // enumerates.
            Brimeto360CheckIdModeVector proxyVect = ITargetProxy.getBrimeto360Target(ProxyObject).listSupportedCheckIdModes();

            // Convert checkId mode proxy vector to checkId mode sdk enum
            return proxyVect.Select(supportedCheckIdMode => CheckIdModeMapping.Map.MapValueToKey(supportedCheckIdMode));
        }

        #region Hilfsklassen

        /// <summary>
        /// Translates between the SDK check-id mode enum and the proxy enum, for both the property
        /// and the list.
        /// </summary>
        private class CheckIdModeMapping : MappingTable<CheckIdModeMapping, Brimeto360CheckIdMode, Brimeto360CheckIdModeProxy>
        {
        }

        #endregion
    }
}
