/*
 * Adds operating modes to a Bluetooth device channel: App, which is the default, Hid and Update.
 * Turning Hid on or off stops or restarts the message listener. Entering or leaving Update
 * reconnects the device through the reconnection strategy. Each mode change checks and sets
 * OperatingMode inside a lock, then does its awaited work after the lock is released. The connect
 * hook pairs the device unless the channel is in Update mode, and the disconnect hook always
 * unpairs it.
 */
using Alrinor.Sdk.Common.Public.Device;
using System;
using System.Threading.Tasks;
using Alrinor.Sdk.Common.Internal.Factories;
using Alrinor.Sdk.Common.Internal.Discovery.Abstractions;
using Alrinor.Sdk.Core.Communication.ConnectionStates;
using Alrinor.Sdk.Common.Internal.Device;
using Alrinor.Sdk.Common.Internal.Communication;

namespace Alrinor.Sdk.Core.Communication.DeviceChannels
{
    internal class YetiDeviceChannel : BluetoothDeviceChannelBase
    {
        /// <summary>
        /// Update mode blocks both Hid switches and a second EnterUpdateMode. Only ExitUpdateMode
        /// clears it, by setting it back to App.
        /// </summary>
        private YetiOperatingMode OperatingMode { get; set; } = YetiOperatingMode.App;
        /// <summary>
        /// This lock is static, so mode changes are serialized across every instance of this
        /// channel, not just within one.
        /// </summary>
        private static readonly object OperatingModeLocker = new object();

        internal YetiDeviceChannel(
            IDeviceInfo deviceInfo,
            IBluetoothMessagesListenerFactory listenerFactory,
            IBluetoothCommandExecutorFactory commandExecutorFactory,
            IBluetoothLEDeviceFactory bluetoothLEDeviceFactory,
            IRadioAvailabilityService bluetoothAvailabilityService,
            IMessageHandlerFactory messageHandlerFactory,
            IBluetoothReconnectionStrategyFactory reconnectionStrategyFactory) : base(deviceInfo, commandExecutorFactory, listenerFactory, bluetoothLEDeviceFactory, bluetoothAvailabilityService, messageHandlerFactory, reconnectionStrategyFactory)
        {

        }
        protected override string CommandCharacteristicId => "IMU_DISTOCOM_RECEIVE";

        public async Task HidModeOn()
        {
            lock (OperatingModeLocker)
            {
                // A no-op unless the channel is Connected and not in Update mode. Returning early
                // means the listener is left untouched.
                if (!(ConnectionState is ConnectedState) || OperatingMode == YetiOperatingMode.Update)
                {
                    return;
                }
                OperatingMode = YetiOperatingMode.Hid;
            }
            // This await runs outside the lock, because C# does not allow await inside a lock
            // block. Only the mode check and the mode change are atomic.
            await Listener.StopListening();
        }

        public async Task HidModeOff()
        {
            lock (OperatingModeLocker)
            {
                if (!(ConnectionState is ConnectedState) || OperatingMode == YetiOperatingMode.Update)
                {
                    return;
                }
                OperatingMode = YetiOperatingMode.App;
            }
            await Listener.StartListening();
        }

        /// <summary>
        /// OperatingMode is set to Update before the reconnect, so ConnectDeviceSpecific sees
        /// Update mode if it runs during that reconnect.
        /// </summary>
        public async Task EnterUpdateMode()
        {
            lock (OperatingModeLocker)
            {
                if (!(ConnectionState is ConnectedState) || OperatingMode == YetiOperatingMode.Update)
                {
                    return;
                }
                // A null strategy throws here, after the Connected check passes. OperatingMode has
                // not been changed yet at this point, so it stays as it was.
                if (ReconnectionStrategy == null)
                {
                    throw new InvalidOperationException("Device is not fully connected yet");
                }
                OperatingMode = YetiOperatingMode.Update;
            }
            await ReconnectionStrategy.Reconnect(Device, TimeSpan.FromSeconds(1));

            // UpdatingState is installed only after the reconnect finishes. If Reconnect throws,
            // OperatingMode stays Update even though the state is not Updating.
            ConnectionState = new UpdatingState(this);
        }

        public async Task ExitUpdateMode()
        {
            lock (OperatingModeLocker)
            {
                // Unlike the other switches, this one does not need the channel to be Connected.
                // It only needs the channel to be in Update mode.
                if (OperatingMode != YetiOperatingMode.Update)
                {
                    return;
                }
                if (ReconnectionStrategy == null)
                {
                    throw new InvalidOperationException("Device is not fully connected yet");
                }
                OperatingMode = YetiOperatingMode.App;
            }
            // Mode is back to App before this reconnect, so the pairing in ConnectDeviceSpecific
            // is no longer skipped. This method does not set a connection state itself.
            await ReconnectionStrategy.Reconnect(Device, TimeSpan.FromSeconds(1));
        }

        protected override async Task ConnectDeviceSpecific()
        {
            if (OperatingMode == YetiOperatingMode.Update)
            {
                // Pairing is skipped in update mode, so this method returns without calling
                // Device.Pair.
                Log($"Update mode, skipping pairing");
                return;
            }
            bool res = await Device.Pair();
            Log($"pairing result = {res}");
        }

        protected override async Task DisconnectDeviceSpecific()
        {
            // Unpairing runs whatever the current mode is, including Update.
            var unpaired = await Device.Unpair();
            Log($"unpaired = {unpaired}");
        }
    }
}
