/*
 * Turns a device description and a radio availability service into a device channel, picking
 * YetiDeviceChannel when IsYeti is true and BluetoothDeviceChannel otherwise. The five factories
 * are injected once through the constructor and kept for the factory's lifetime. Every channel it
 * creates therefore receives the same factory instances, and only the device info and availability
 * service change from call to call.
 */
using Alrinor.Sdk.Common.Public.Device;
using Alrinor.Sdk.Common.Internal.Communication;
using Alrinor.Sdk.Common.Internal.Discovery.Abstractions;
using Alrinor.Sdk.Common.Internal.Factories;
using Alrinor.Sdk.Core.Communication.DeviceChannels;

namespace Alrinor.Sdk.Core.Factories
{
    /// <summary>
    /// Builds the channel for one Bluetooth connection and chooses the channel type from
    /// deviceInfo.IsYeti.
    /// </summary>
    internal class BluetoothDeviceChannelFactory : IBluetoothDeviceChannelFactory
    {
        /// <summary>
        /// These are assigned only in the constructor and never replaced, so each Create call hands
        /// the new channel the same instances.
        /// </summary>
        private readonly IBluetoothMessagesListenerFactory _listenerFactory;
        private readonly IBluetoothCommandExecutorFactory _commandExecutorFactory;
        private readonly IBluetoothLEDeviceFactory _bluetoothLEDeviceFactory;
        private readonly IMessageHandlerFactory _messageHandlerFactory;
        private readonly IBluetoothReconnectionStrategyFactory _reconnectionStrategyFactory;

        public BluetoothDeviceChannelFactory(IBluetoothMessagesListenerFactory listenerFactory,
                                             IBluetoothCommandExecutorFactory commandExecutorFactory,
                                             IBluetoothLEDeviceFactory bluetoothLEDeviceFactory,
                                             IMessageHandlerFactory messageHandlerFactory,
                                             IBluetoothReconnectionStrategyFactory reconnectionStrategyFactory)
        {
            _listenerFactory = listenerFactory;
            _commandExecutorFactory = commandExecutorFactory;
            _bluetoothLEDeviceFactory = bluetoothLEDeviceFactory;
            _messageHandlerFactory = messageHandlerFactory;
            _reconnectionStrategyFactory = reconnectionStrategyFactory;
        }

        /// <summary>
        /// A new channel object is built on every call and nothing is cached, so two calls with the
        /// same device info yield two separate channels. For example, IsYeti true gives a
        /// YetiDeviceChannel and false gives a BluetoothDeviceChannel.
        /// </summary>
        public IDeviceChannel Create(IDeviceInfo deviceInfo, IRadioAvailabilityService availabilityService)
        {
            // Both channel types receive the same factories and availability service. Only the
            // concrete class differs.
            return deviceInfo.IsYeti ? new YetiDeviceChannel(deviceInfo, _listenerFactory, _commandExecutorFactory, _bluetoothLEDeviceFactory,
                availabilityService, _messageHandlerFactory, _reconnectionStrategyFactory) :
                new BluetoothDeviceChannel(deviceInfo, _listenerFactory, _commandExecutorFactory, _bluetoothLEDeviceFactory,
                availabilityService, _messageHandlerFactory, _reconnectionStrategyFactory);
        }
    }
}
