/*
 * Translates the sensor's position-system lists from the proxy's integer identifiers into driver
 * enum values. Each list method checks the connection and fetches the proxy list when it is
 * called. The returned sequence lazily drops identifiers that have no entry in the shared table.
 * It casts the mapped integers to PositioningSystemType or, in the deprecated method, to
 * CorrectionLatencyType.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.Positioning;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.Interfaces.Positioning;
using Brimeto.Brasatec.Interfaces.Subscriptions;

namespace Brimeto.Brasatec.DriverProxy.Common.Bridge.Features.Positioning
{
    public class BrasatecPositioning : BrasatecPositioningBase
    {
        /// <summary>
        /// Maps ISSI/PC datamodel correction latencies to driver datamodel correction latencies.
        /// </summary>
        public class BrasatecPCPositionSystemTypeIdMap : MappingTable<BrasatecPCPositionSystemTypeIdMap, int, int>
        {

        }

        private readonly BrasatecPCPositionSystemTypeIdMap _positionSystemTypeMap = new BrasatecPCPositionSystemTypeIdMap();

        private readonly SubscriptionTypeRelation _positionSystemTypeSubscriptionMap = new SubscriptionTypeRelation();

        private readonly ProxySensor _proxySensor;

        protected IBrasatecPositioningProxy _interface;

		public BrasatecPositioning(ProxySensor proxySensor, IBrasatecInterfaceProxy interfaceProxy)
		{
            this._proxySensor = proxySensor;
            if (this._proxySensor.ConnectionState == ConnectionState.Disconnected)
            {
                throw new NotConnectedException();
            }
			this._interface = IBrasatecPositioningProxy.getBrasatecPositioning(interfaceProxy);
            // Replaces the instance created by the field initializer with the shared static Map,
            // so all lookups use that table.
            this._positionSystemTypeMap = BrasatecPCPositionSystemTypeIdMap.Map;
			
        }

        public override IEnumerable<PositioningSystemType> ListSupportedPositionSystemTypes()
        {
            if (this._proxySensor.ConnectionState == ConnectionState.Disconnected)
                throw new NotConnectedException();
            var correctionLatencyTypeVector = this._interface.listSupportedPositionSystemTypes();
            // Example: if the proxy returns identifiers 3 and 9 and only 3 has an entry, with key
            // 1, the result holds a single (PositioningSystemType)1 and 9 is dropped silently. The
            // mapping runs only when the caller enumerates.
            return correctionLatencyTypeVector.Where(correctionLatencyType => this._positionSystemTypeMap.HasKeyForValue(correctionLatencyType)).Select(correctionLatencyType => (PositioningSystemType) this._positionSystemTypeMap.MapValueToKey(correctionLatencyType));
        }

        public override IEnumerable<PositioningSystemType> ListAvailablePositionSystemTypes()
        {
            if (this._proxySensor.ConnectionState == ConnectionState.Disconnected)
                throw new NotConnectedException();
            var correctionLatencyTypeVector = this._interface.listAvailablePositionSystemTypes();
            // Each proxy element is cast to int before both the lookup and the mapping, because
            // the table is typed on int.
            return correctionLatencyTypeVector.Where(correctionLatencyType => this._positionSystemTypeMap.HasKeyForValue((int)correctionLatencyType)).Select(correctionLatencyType => (PositioningSystemType)this._positionSystemTypeMap.MapValueToKey((int)correctionLatencyType));
        }

        /// <summary>
        /// With the error flag set to false, callers get a compiler warning rather than an error.
        /// </summary>
        [Obsolete("Deprecated ListSupportedCorrectionLatencyTypes() since 2012.11. Use EnumerateSupportedPositionSystemTypes() instead.", false)]
        public override IEnumerable<CorrectionLatencyType> ListSupportedCorrectionLatencyTypes()
        {
            if (this._proxySensor.ConnectionState == ConnectionState.Disconnected)
                throw new NotConnectedException();
            var correctionLatencyTypeVector = this._interface.listSupportedCorrectionLatencyTypes();
            // Uses the same position-system table as the methods above; only the result type
            // differs.
            return correctionLatencyTypeVector.Where(correctionLatencyType => this._positionSystemTypeMap.HasKeyForValue(correctionLatencyType)).Select(correctionLatencyType => (CorrectionLatencyType)this._positionSystemTypeMap.MapValueToKey(correctionLatencyType));
        }
    }
}
