using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec;
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.RadioConfigurationTS;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;
using Brimeto.Brasatec.Interfaces.TotalStation.RadioConfigurationTS;

namespace TotalStationCalibration
{
    /// <summary>
    /// The instrument's radio settings through the native driver. A configuration read from the
    /// instrument is a managed copy; it reaches the instrument through SetRadioConfiguration.
    /// </summary>
    internal class RadioConfigurationTSProxy : BrasatecRadioConfigurationTSBase
    {
        private class RadioModeMapping : MappingTable<RadioModeMapping, RadioMode, RadioModeProxy>
        {
            protected override void Fill()
            {
                Add(RadioMode.ElectronicDistanceMeter, RadioModeProxy.RM_Single);
            }
        }

        private readonly ProxySensor proxySensor;
        private readonly IBrasatecRadioConfigurationTSProxy radioProxy;

        public RadioConfigurationTSProxy(ProxySensor proxySensor, IBrasatecInterfaceProxy interfaceProxy)
        {
            this.proxySensor = proxySensor;
            radioProxy = IBrasatecRadioConfigurationTSProxy.getBrasatecRadioConfigurationTS(interfaceProxy);
        }

        public override IEnumerable<RadioMode> ListSupportedRadioModes()
        {
            CheckConnected();
            return radioProxy.listSupportedRadioModes().Where(RadioModeMapping.Map.HasKeyForValue).Select(RadioModeMapping.Map.MapValueToKey).ToList();
        }

        public override IRadioConfigurationTS CreateRadioConfiguration(RadioMode mode)
        {
            CheckConnected();
            return ToConfiguration(radioProxy.createRadioConfiguration(RadioModeMapping.Map.MapKeyToValue(mode)));
        }

        public override IRadioConfigurationTS GetRadioConfiguration()
        {
            CheckConnected();
            return ToConfiguration(radioProxy.getRadioConfiguration());
        }

        public override void SetRadioConfiguration(IRadioConfigurationTS radioConfiguration)
        {
            if (radioConfiguration == null)
            {
                throw new ArgumentNullException("radioConfiguration");
            }

            CheckConnected();
            IRadioConfigurationTSProxy proxy = radioProxy.createRadioConfiguration(RadioModeMapping.Map.MapKeyToValue(radioConfiguration.Mode));
            proxy.SetChannel(radioConfiguration.Channel);
            proxy.SetNetworkId(radioConfiguration.NetworkId);
            radioProxy.setRadioConfiguration(proxy);
        }

        private static IRadioConfigurationTS ToConfiguration(IRadioConfigurationTSProxy proxy)
        {
            return new RadioConfiguration(RadioModeMapping.Map.MapValueToKey(proxy.GetRadioMode()), proxy.GetChannelMin(), proxy.GetChannelMax(),
                proxy.GetNetworkIdMin(), proxy.GetNetworkIdMax(), proxy.GetChannel(), proxy.GetNetworkId());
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
