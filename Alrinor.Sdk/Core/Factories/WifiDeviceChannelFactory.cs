/*
 * Creates a Wi-Fi device channel for each device. The factory receives six collaborators once
 * through its constructor. These are the factories for TCP listeners, TCP clients, command
 * executors, message handlers and connection watchers, plus a connection verifier. Every channel
 * it creates gets these same instances, alongside the per-device info and radio availability
 * service passed to Create. The channel builds its own connections from them.
 */
using Alrinor.Sdk.Common.Internal.Communication;
using Alrinor.Sdk.Common.Internal.Device.Abstractions;
using Alrinor.Sdk.Common.Internal.Discovery.Abstractions;
using Alrinor.Sdk.Common.Internal.Factories;
using Alrinor.Sdk.Core.Communication.DeviceChannels;

namespace Alrinor.Sdk.Core.Factories
{
    internal class WifiDeviceChannelFactory : IWifiDeviceChannelFactory
    {
        private readonly ITcpListenerFactory _tcpListenerFactory;
        private readonly ITcpClientFactory _tcpClientFactory;
        private readonly IWifiCommandExecutorFactory _wifiCommandExecutorFactory;
        private readonly IWifiConnectionVerifier _wifiConnectionVerifier;
        private readonly IMessageHandlerFactory _messageHandlerFactory;
        private readonly ITcpConnectionWatcherFactory _connectionWatcherFactory;

        public WifiDeviceChannelFactory(ITcpListenerFactory tcpListenerFactory, ITcpClientFactory tcpClientFactory,
            IWifiCommandExecutorFactory wifiCommandExecutorFactory, IWifiConnectionVerifier wifiConnectionVerifier,
            IMessageHandlerFactory messageHandlerFactory, ITcpConnectionWatcherFactory connectionWatcherFactory)
        {
            _tcpListenerFactory = tcpListenerFactory;
            _tcpClientFactory = tcpClientFactory;
            _wifiCommandExecutorFactory = wifiCommandExecutorFactory;
            _wifiConnectionVerifier = wifiConnectionVerifier;
            _messageHandlerFactory = messageHandlerFactory;
            _connectionWatcherFactory = connectionWatcherFactory;
        }

        public IDeviceChannel Create(IWifiDeviceInfo deviceInfo, IRadioAvailabilityService availabilityService)
        {
            // WifiDeviceChannel takes its arguments in a different order from this class's
            // constructor, so keep the positions when adding parameters.
            var deviceChannel = new WifiDeviceChannel(_tcpListenerFactory, _wifiConnectionVerifier, deviceInfo,
                availabilityService, _tcpClientFactory, _wifiCommandExecutorFactory, _messageHandlerFactory,
                _connectionWatcherFactory);
            return deviceChannel;
        }
    }
}
