/*
 * Builds the device object for a Bluetooth device by first getting a channel from the channel
 * factory and then wrapping it in a YetiDevice or a BluetoothDevice. The choice follows
 * deviceInfo.IsYeti, the same flag the channel factory checks, so each device is paired with the
 * channel built for its own case. The response service is shared by both kinds, while commands and
 * payload services come in general and Yeti-specific sets.
 */
using Alrinor.Sdk.Common.Public.Communication.Commands;
using Alrinor.Sdk.Common.Public.Device;
using Alrinor.Sdk.Common.Internal.Communication;
using Alrinor.Sdk.Common.Internal.Communication.Response;
using Alrinor.Sdk.Common.Internal.Discovery.Abstractions;
using Alrinor.Sdk.Common.Internal.Factories;
using Alrinor.Sdk.Common.Internal.Services;
using Alrinor.Sdk.Core.Device;

namespace Alrinor.Sdk.Core.Factories
{
    /// <summary>
    /// Bluetooth device factory
    /// </summary>
    internal class BluetoothDeviceFactory : IBluetoothDeviceFactory
    {
        private readonly IBluetoothCommands _commands;
        /// <summary>
        /// The field is typed as IPayloadService although the constructor receives an
        /// IBluetoothPayloadService. Only the BluetoothDevice branch uses it.
        /// </summary>
        private readonly IPayloadService _payloadService;
        private readonly IResponseService _responseService;
        private readonly IBluetoothDeviceChannelFactory _channelFactory;
        private readonly IYetiCommands _yetiCommands;
        private readonly IYetiPayloadService _yetiPayloadService;
        /// <summary>
        /// This is passed only to YetiDevice, together with the Yeti commands and the Yeti payload
        /// service.
        /// </summary>
        private readonly IYetiUpdateServiceFactory _yetiUpdateServiceFactory;

        public BluetoothDeviceFactory(IBluetoothCommands commands,
                                      IBluetoothPayloadService payloadService,
                                      IResponseService responseService,
                                      IBluetoothDeviceChannelFactory channelFactory,
                                      IYetiCommands yetiCommands,
                                      IYetiPayloadService yetiPayloadService,
                                      IYetiUpdateServiceFactory yetiUpdateServiceFactory)
        {
            _commands = commands;
            _payloadService = payloadService;
            _responseService = responseService;
            _channelFactory = channelFactory;
            _yetiCommands = yetiCommands;
            _yetiPayloadService = yetiPayloadService;
            _yetiUpdateServiceFactory = yetiUpdateServiceFactory;
        }

        /// <summary>
        /// The channel is created first, and both device kinds then cast it to DeviceChannelBase.
        /// </summary>
        public IDevice Create(IDeviceInfo deviceInfo, IRadioAvailabilityService availabilityService)
        {
            // The channel must exist before the device, because it is passed into the device
            // constructor. The cast to DeviceChannelBase below throws InvalidCastException if the
            // returned IDeviceChannel does not derive from that class.
            var channel = _channelFactory.Create(deviceInfo, availabilityService);
            // IsYeti decides both the channel type and the device type. Yeti devices use the Yeti
            // payload service, Yeti commands and an update-service factory instead of the general
            // ones.
            return deviceInfo.IsYeti
                ? new YetiDevice(_yetiPayloadService, _responseService, (Core.Communication.DeviceChannels.DeviceChannelBase)channel,
                                 _yetiCommands, deviceInfo, _yetiUpdateServiceFactory)
                : new BluetoothDevice(_payloadService, _responseService, (Core.Communication.DeviceChannels.DeviceChannelBase)channel, _commands, deviceInfo);
        }
    }
}
