/*
 * Reconnects a Bluetooth LE device through its channel in a fixed order. First it tears down the
 * channel components, then waits a delay (20 seconds by default). Next it polls until the device
 * stays connected through one whole validation pass, then rebuilds the components. Last, it pushes
 * false into the channel's connection state. The channel passed to the constructor is the only
 * shared state.
 */
using System;
using System.Threading.Tasks;
using Alrinor.Sdk.Common.Internal.Device.Abstractions;
using Alrinor.Sdk.Common.Internal.Device.NativeWrappers.Abstractions;
using Alrinor.Sdk.Common.Internal.Device.NativeWrappers.Enums;
using NLog;

namespace Alrinor.Sdk.Core.Communication.DeviceChannels
{
    internal class S910D810ReconnectionStrategy : IBluetoothReconnectionStrategy, IDisposable
    {
        private static readonly Logger Logger = LogManager.GetCurrentClassLogger();
        private readonly BluetoothDeviceChannelBase _deviceChannel;
        private readonly TimeSpan _reconnectionDelay = TimeSpan.FromSeconds(20);

        internal S910D810ReconnectionStrategy(BluetoothDeviceChannelBase deviceChannel)
        {
            _deviceChannel = deviceChannel;
        }

        public async Task Reconnect(IBluetoothLEDevice device, TimeSpan delay = default(TimeSpan))
        {
            if (device == null)
                throw new ArgumentNullException(nameof(device));

            // A zero TimeSpan means no delay was given, so an explicit zero is also replaced by
            // the 20-second default.
            if (delay == default(TimeSpan))
                delay = _reconnectionDelay;

            // Components are destroyed before waiting, so nothing on the channel uses the link
            // while the device settles.
            await _deviceChannel.DestroyComponents();
            await Task.Delay(delay);
            // Retries with no limit; each failed pass costs up to 14 seconds before the next pass
            // starts again from a 5-second gap.
            await AwaitDeviceSettlingConnection(device);
            await _deviceChannel.ConfigureComponents();

            // Only reached after a validation pass succeeds and the components are rebuilt.
            _deviceChannel.ConnectionState.Next(false);
        }

        private static async Task AwaitDeviceSettlingConnection(IBluetoothLEDevice device)
        {
            var isStillConnected = false;
            while (!isStillConnected)
                isStillConnected = await ValidateConnected(device);
        }

        /// <summary>
        /// Polls four times with shrinking gaps of 5, 4, 3 and 2 seconds, so success needs about 14
        /// seconds of unbroken connection. A null device returns false at once; Reconnect rejects
        /// a null device before the caller's loop can run.
        /// </summary>
        private static async Task<bool> ValidateConnected(IBluetoothLEDevice device)
        {
            if (device == null)
                return false;

            var delay = 5000;
            for (var i = 0; i < 4; i++)
            {
                await Task.Delay(delay);
                var isConnected = device.ConnectionStatus == BluetoothConnectionStatus.Connected;
                Logger.Debug($"{device.ModelName}reconnecting - connection status ({i}) connected {isConnected}");

                if (!isConnected)
                    return false;

                delay -= 1000;
            }

            return true;
        }

        public void Dispose()
        {
        }
    }
}
