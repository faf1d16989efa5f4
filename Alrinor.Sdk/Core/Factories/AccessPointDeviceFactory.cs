/*
 * Builds a Wi-Fi device for an access point found on the network. The four services injected at
 * construction are shared by every device it creates. Each Create call asks the channel factory
 * for a new channel and wraps that channel, the shared services and the access-point info in a new
 * WifiDevice.
 */
using Alrinor.Sdk.Common.Public.Communication.Commands;
using Alrinor.Sdk.Common.Public.Device;
using Alrinor.Sdk.Common.Internal.Communication.Response;
using Alrinor.Sdk.Common.Internal.Device.NativeWrappers.Abstractions;
using Alrinor.Sdk.Common.Internal.Discovery.Abstractions;
using Alrinor.Sdk.Common.Internal.Extensions;
using Alrinor.Sdk.Common.Internal.Factories;
using Alrinor.Sdk.Common.Internal.Services;
using Alrinor.Sdk.Core.Communication;
using Alrinor.Sdk.Core.Communication.DeviceChannels;
using Alrinor.Sdk.Core.Communication.DeviceInfo;
using Alrinor.Sdk.Core.Device;

namespace Alrinor.Sdk.Core.Factories
{
    /// <summary>
    ///     AccessPoint device factory
    /// </summary>
    internal class AccessPointDeviceFactory : IAccessPointDeviceFactory
    {
        private readonly IWifiDeviceChannelFactory _channelFactory;
        private readonly IWifiCommands _commands;
        private readonly IWifiPayloadService _payloadService;
        private readonly IResponseService _responseService;

        public AccessPointDeviceFactory(IWifiCommands commands,
                                        IWifiPayloadService payloadService,
                                        IWifiDeviceChannelFactory channelFactory,
                                        IResponseService responseService)
        {
            _commands = commands;
            _payloadService = payloadService;
            _channelFactory = channelFactory;
            _responseService = responseService;
        }

        public IDevice Create(IDeviceInfo deviceInfo, IRadioAvailabilityService availabilityService)
        {
            // The caller must pass an AccessPointDeviceInfo; any other IDeviceInfo makes this cast
            // throw InvalidCastException.
            var apDeviceInfo = (AccessPointDeviceInfo)deviceInfo;

            // The channel is tied to this device info and to the given availability service.
            // WifiDevice takes a DeviceChannelBase, so a channel of any other IDeviceChannel type
            // makes this cast throw.
            var channel = (DeviceChannelBase)_channelFactory.Create(apDeviceInfo, availabilityService);
            var device = new WifiDevice(_payloadService, _responseService, channel, _commands, apDeviceInfo);

            return device;
        }
    }
}
