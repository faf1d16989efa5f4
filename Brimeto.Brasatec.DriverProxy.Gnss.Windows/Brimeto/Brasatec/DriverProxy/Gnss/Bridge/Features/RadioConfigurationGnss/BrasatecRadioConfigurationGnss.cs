namespace Brimeto.Brasatec.DriverProxy.Gnss.Bridge.Features.RadioConfigurationGnss
{
    using System;
    using System.Linq;
    using System.Collections.Generic;

    using Brimeto.Brasatec.DriverCommon;
    using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.RadioConfigurationGnss;

    using Brimeto.Brasatec.DriverProxy.Common.Bridge;
    using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
    using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;

    using Brimeto.Brasatec.Interfaces.Gnss.RadioConfigurationGnss;

    /// <summary>
    ///   Implementation of the RadioconfigurationGnss feature in the driver
    ///   for all G3 receivers.
    /// </summary>
    public class BrasatecRadioConfigurationGnss : BrasatecRadioConfigurationGnssBase
    {
        /// <summary>
        /// The sensor this feature belongs to.
        /// </summary>
        private readonly ProxySensor _proxy;

        /// <summary>
        ///     Object Providing the ItechMarcoWrapperReceiver for the specific G3 Sensor 
        ///     Providing access to the ITech Radio configurations for this Sensor
        /// </summary>
        private readonly IBrasatecRadioConfigurationGnssProxy m_Proxy;

        /// <summary>
        ///     The radio configuration most recently set on the receiver.
        /// </summary>
        private IRadioConfigurationGnss m_RadioConfiguration;

        /// <summary>
        ///   Implementation of the RadioConfigurationGnssBase function for G3 Sensors
        /// </summary>
        /// <param name="proxySensor">The Sensor object</param>
        /// <param name="interfaceProxy">The object to allow creation of new Radio Configuration</param>
        public BrasatecRadioConfigurationGnss(ProxySensor proxySensor, IBrasatecInterfaceProxy interfaceProxy)
        {
            // The connection is checked once here and again in every public method, because the
            // sensor can disconnect after construction.
            _proxy = proxySensor;
            if (_proxy.ConnectionState != Brasatec.Connection.ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }

            // Every later call goes through this proxy, obtained once per feature instance.
            m_Proxy = IBrasatecRadioConfigurationGnssProxy.getBrasatecRadioConfigurationGnss(interfaceProxy);
        }

        public override IEnumerable<RadioProtocolType> ListSupportedRadioModes()
        {
            if (_proxy.ConnectionState != Brasatec.Connection.ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }

            var protocolProxy = m_Proxy.listSupportedRadioProtocols();
            // Each protocol reported by the receiver is mapped back through
            // RadioProtocolMappingTable. A protocol the table does not list would fail when the
            // sequence is enumerated, because Select is deferred.
            var supportedProtocolsList = protocolProxy.Select(proxy => MappingTable<RadioProtocolMappingTable, RadioProtocolType, RadioProtocolTypeProxy>.Map.MapValueToKey(proxy));

            return supportedProtocolsList;
        }

        public override IRadioConfigurationGnss CreateRadioConfiguration(RadioProtocolType mode)
        {
            if (_proxy.ConnectionState != Brasatec.Connection.ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }

            // The mapping must be done first: the proxy only understands RadioProtocolTypeProxy
            // values, so an unmapped mode never reaches the receiver.
            var protocolProxy = MappingTable<RadioProtocolMappingTable, RadioProtocolType, RadioProtocolTypeProxy>.Map.MapKeyToValue(mode);

            /*Provide the requested subclass*/
            var radioProxy = m_Proxy.createRadioConfiguration(protocolProxy);

            // The wrapper takes the caller's mode, not one read back from the proxy.
            return CreateSubType(radioProxy, mode);
        }

        /// <summary>GetRadioConfiguration
        ///   This function returns an object implementing the IRadioConfigurationGnss interface.
        ///   The method is used in the context of going forwards. This is because you do not know
        ///   the type of IRadioConfigurationGnss object configured on your receiver. By using the
        ///   GetRadioConfiguration method you are able to discover the type on your receiver and
        ///   thus cast this object to the appropriate type.
        /// </summary>
        /// <returns> An object implementing the IRadioConfigurationGnss interface. </returns>
        public override IRadioConfigurationGnss GetRadioConfiguration()
        {
            if (_proxy.ConnectionState != Brasatec.Connection.ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }

            var radioProxy = m_Proxy.getRadioConfiguration();
            // The type comes from the protocol the receiver reports, so the returned subtype
            // matches what is actually configured.
            RadioProtocolType radioType = MappingTable<RadioProtocolMappingTable, RadioProtocolType, RadioProtocolTypeProxy>.Map.MapValueToKey(radioProxy.getRadioProtocol());

            return CreateSubType(radioProxy, radioType);
        }

        /// <summary>SetRadioConfiguration
        ///   This function sets the current radio configuration in the receiver.
        ///   The method expects an object which implements the IRadioConfigurationGnss
        ///   interface. It is recommended you create this object using the CreateRadioConfiguration
        ///   method. Once you have created your IRadioConfigurationGnss object you can modify the
        ///   properties through the appropriate interface.
        /// </summary>
        /// <param name="radioConfiguration">
        ///   A config object created through CreateRadioConfiguration.
        /// </param>
        public override void SetRadioConfiguration(IRadioConfigurationGnss radioConfiguration)
        {
            if (_proxy.ConnectionState != Brasatec.Connection.ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }

            // Only wrappers that hold a proxy object can be written to the receiver. Other
            // IRadioConfigurationGnss implementations are rejected here, before any state changes.
            var proxyObjectHolder = radioConfiguration as IProxyObjectHolder<IRadioConfigurationGnssProxy>;
            if (proxyObjectHolder == null)
            {
                throw new ArgumentException("Unknown Radio configuration subclass", nameof(radioConfiguration));
            }

            // The stored reference is updated before the proxy call. If setRadioConfiguration
            // throws, m_RadioConfiguration already holds the new object.
            m_RadioConfiguration = radioConfiguration;
            m_Proxy.setRadioConfiguration(proxyObjectHolder.ProxyObject);
        }

        /// <summary>
        /// Chooses the wrapper class for each protocol, so callers can cast the result to the
        /// protocol's interface. The TrimTalk, TrimMark and TT450S_HW types get power and speed
        /// members; Satel uses its own class. A protocol added to the enum without a case here
        /// throws ArgumentOutOfRangeException.
        /// </summary>
        private IRadioConfigurationGnss CreateSubType(IRadioConfigurationGnssProxy radioProxy, RadioProtocolType radioType)
        {
            switch (radioType)
            {
                case RadioProtocolType.TrimTalk450S:
                    return new App.Gnss.TrimTalk450SRadioConfiguration(radioProxy, radioType);
                case RadioProtocolType.TrimMark2:
                    return new App.Gnss.TrimMark2RadioConfiguration(radioProxy, radioType);
                case RadioProtocolType.TrimMark3:
                    return new App.Gnss.TrimMark3RadioConfiguration(radioProxy, radioType);
                case RadioProtocolType.TT450S_HW:
                    return new App.Gnss.Tt450sHwRadioConfiguration(radioProxy, radioType);
                case RadioProtocolType.Satel:
                    return new App.Gnss.RadioConfigurationSatel(radioProxy, radioType);
                case RadioProtocolType.Transparent:
                    return new App.Gnss.TransparentRadioConfiguration(radioProxy, radioType);
                case RadioProtocolType.TransparentFST:
                    return new App.Gnss.TransparentFstRadioConfiguration(radioProxy, radioType);
                default:
                    throw new ArgumentOutOfRangeException();
            }
        }

        /// <summary>
        /// Two-way map between public and proxy protocol values. It must list every protocol
        /// CreateSubType handles, in both directions, or the mapping calls above fail for that
        /// protocol.
        /// </summary>
        internal class RadioProtocolMappingTable : MappingTable<RadioProtocolMappingTable, RadioProtocolType, RadioProtocolTypeProxy>
        {
            protected override void Fill()
            {
                Add(RadioProtocolType.TrimTalk450S, RadioProtocolTypeProxy.RP_TrimTalk450S);
                Add(RadioProtocolType.TT450S_HW, RadioProtocolTypeProxy.RP_TT450S_HW);
                Add(RadioProtocolType.TrimMark3, RadioProtocolTypeProxy.RP_TrimMark3);
                Add(RadioProtocolType.TrimMark2, RadioProtocolTypeProxy.RP_TrimMark2);
                Add(RadioProtocolType.Transparent, RadioProtocolTypeProxy.RP_Transparent);
                Add(RadioProtocolType.TransparentFST, RadioProtocolTypeProxy.RP_TransparentFST);
                Add(RadioProtocolType.Satel, RadioProtocolTypeProxy.RP_Satel);
            }
        }
    }
}
