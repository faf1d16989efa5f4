/*
 * Reconnects a Bluetooth channel by disconnecting it, waiting, connecting again and raising an
 * exception if the connect result is a failure; the device argument is not used.
 */
using System;
using System.Threading.Tasks;
using Alrinor.Sdk.Common.Internal.Device.Abstractions;
using Alrinor.Sdk.Common.Internal.Device.NativeWrappers.Abstractions;
using Alrinor.Sdk.Common.Public.Device;
using Alrinor.Sdk.Common.Public.Enums;
using Alrinor.Sdk.Common.Public.Exceptions.Bluetooth;

namespace Alrinor.Sdk.Core.Communication.DeviceChannels
{
    internal class OthersReconnectionStrategy : IBluetoothReconnectionStrategy
    {
        private readonly BluetoothDeviceChannelBase _deviceChannel;
        private readonly TimeSpan _reconnectionDelay = TimeSpan.FromSeconds(5);


        internal OthersReconnectionStrategy(BluetoothDeviceChannelBase deviceChannel)
        {
            _deviceChannel = deviceChannel;
        }

        public async Task Reconnect(IBluetoothLEDevice device, TimeSpan delay = new TimeSpan())
        {
            // A zero delay, including the default, becomes five seconds; for example,
            // Reconnect(device) waits five seconds and Reconnect(device, 2 s) waits two.
            if(delay == default(TimeSpan))
                delay = _reconnectionDelay;

            // If the state refuses to disconnect, this only logs, and the wait and connect still
            // follow.
            await _deviceChannel.Disconnect();
            await Task.Delay(delay);
        
            var result = await _deviceChannel.Connect();

            // Connect reports failure in its result rather than by throwing, so the failure is
            // raised here as ReconnectingFailed with an empty message.
            if (!result.Connected)
                throw new BluetoothConnectionException(ConnectionError.ReconnectingFailed,"");
        }

        public void Dispose()
        {
         
        }
    }
}
