/*
 * Builds a Wi-Fi device for a hotspot network known only by its SSID. The SSID is checked first.
 * Then the channel factory makes a channel tied to this hotspot and the given availability
 * service. That channel and the shared payload, response and command services are wrapped in a new
 * WifiDevice. Except for the SSID check and the info type it casts to, the steps match the
 * access-point factory.
 */
using System;
using Alrinor.Sdk.Common.Public.Communication.Commands;
using Alrinor.Sdk.Common.Public.Device;
using Alrinor.Sdk.Common.Internal.Communication.Response;
using Alrinor.Sdk.Common.Internal.Discovery.Abstractions;
using Alrinor.Sdk.Common.Internal.Device.NativeWrappers.Abstractions;
using Alrinor.Sdk.Common.Internal.Extensions;
using Alrinor.Sdk.Common.Internal.Factories;
using Alrinor.Sdk.Common.Internal.Services;
using Alrinor.Sdk.Core.Communication;
using Alrinor.Sdk.Core.Communication.DeviceChannels;
using Alrinor.Sdk.Core.Communication.DeviceInfo;
using Alrinor.Sdk.Core.Device;

namespace Alrinor.Sdk.Core.Factories
{
    internal class HotspotDeviceFactory : IHotspotDeviceFactory
    {
        private static readonly NLog.Logger Logger = NLog.LogManager.GetCurrentClassLogger();

        private readonly IWifiDeviceChannelFactory _channelFactory;
        private readonly IWifiCommands _commands;
        private readonly IPayloadService _payloadService;
        private readonly IResponseService _responseService;

        public HotspotDeviceFactory(IWifiCommands commands,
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
            // Any info that is not a HotspotDeviceInfo makes this cast throw InvalidCastException.
            var hotspotDeviceInfo = (HotspotDeviceInfo)deviceInfo;
            string ssid = hotspotDeviceInfo.Ssid;

            // Null, empty and whitespace-only SSIDs are rejected before any channel is created;
            // the exception is logged and then thrown.
            if (string.IsNullOrWhiteSpace(ssid))
            {
                throw Logger.LogAndThrow<ArgumentException>("invalid ssid");
            }

            var channel = (DeviceChannelBase)_channelFactory.Create(hotspotDeviceInfo, availabilityService);
            var device = new WifiDevice(_payloadService, _responseService, channel, _commands, deviceInfo);
            return device;
        }
    }
}
