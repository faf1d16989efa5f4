using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec;
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;
using Brimeto.Brasatec.Interfaces.TotalStation;

namespace TotalStationCalibration
{
    /// <summary>
    /// The track light of the instrument through the native driver; every call needs a connected
    /// sensor.
    /// </summary>
    internal class TrackLightProxy : BrasatecTrackLightBase
    {
        private class TrackLightStateMapping : MappingTable<TrackLightStateMapping, TrackLightState, TrackLightStateProxy>
        {
            protected override void Fill()
            {
                Add(TrackLightState.Enabled, TrackLightStateProxy.TLS_On);
                Add(TrackLightState.Disabled, TrackLightStateProxy.TLS_Off);
            }
        }

        private readonly ProxySensor proxySensor;
        private readonly IBrasatecTrackLightProxy trackLightProxy;

        public TrackLightProxy(ProxySensor proxySensor, IBrasatecInterfaceProxy interfaceProxy)
        {
            this.proxySensor = proxySensor;
            trackLightProxy = IBrasatecTrackLightProxy.getBrasatecTrackLight(interfaceProxy);
        }

        public override IEnumerable<TrackLightState> ListSupportedTrackLightStates()
        {
            CheckConnected();
            return trackLightProxy.listSupportedTrackLightStates().Where(TrackLightStateMapping.Map.HasKeyForValue).Select(TrackLightStateMapping.Map.MapValueToKey).ToList();
        }

        public override TrackLightState GetTrackLightState()
        {
            CheckConnected();
            return TrackLightStateMapping.Map.MapValueToKey(trackLightProxy.getTrackLightState());
        }

        public override void SetTrackLightState(TrackLightState state)
        {
            CheckConnected();
            trackLightProxy.setTrackLightState(TrackLightStateMapping.Map.MapKeyToValue(state));
        }

        private void CheckConnected()
        {
            if (proxySensor.ConnectionState != ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }
        }
    }
}
