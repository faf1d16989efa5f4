/*
 * A Bluetooth device channel that adds nothing to its base except a fixed command characteristic
 * identifier. The constructor passes every factory and service straight to the base, with the
 * listener and command executor factories swapped into the base's order.
 */
using Alrinor.Sdk.Common.Public.Device;
using Alrinor.Sdk.Common.Internal.Discovery.Abstractions;
using Alrinor.Sdk.Common.Internal.Factories;

namespace Alrinor.Sdk.Core.Communication.DeviceChannels
{
    internal class BluetoothDeviceChannel : BluetoothDeviceChannelBase
    {
        internal BluetoothDeviceChannel(IDeviceInfo deviceInfo, IBluetoothMessagesListenerFactory listenerFactory,
          IBluetoothCommandExecutorFactory commandExecutorFactory, IBluetoothLEDeviceFactory bluetoothLEDeviceFactory,
          IRadioAvailabilityService bluetoothAvailabilityService, IMessageHandlerFactory messageHandlerFactory,
          IBluetoothReconnectionStrategyFactory reconnectionStrategyFactory)
          : base(deviceInfo, commandExecutorFactory, listenerFactory, bluetoothLEDeviceFactory,
              bluetoothAvailabilityService, messageHandlerFactory, reconnectionStrategyFactory)
        {
        }

        /// <summary>
        /// The same constant string is returned on every read and is handed to the base as the
        /// command characteristic identifier.
        /// </summary>
        protected override string CommandCharacteristicId
        {
            get { return "DS_COMMAND"; }
        }

    }
}
