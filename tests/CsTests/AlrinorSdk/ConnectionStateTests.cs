using System;
using System.Collections.Generic;
using System.Threading;
using System.Threading.Tasks;
using Alrinor.Sdk.Common.Public.Enums;
using Alrinor.Sdk.Common.Public.Exceptions.Bluetooth;
using Alrinor.Sdk.Common.Internal.Communication;
using Alrinor.Sdk.Common.Internal.Device.NativeWrappers.Abstractions;
using Alrinor.Sdk.Common.Internal.Device.NativeWrappers.Enums;
using Alrinor.Sdk.Common.Internal.Device.NativeWrappers.EventArgs;
using Alrinor.Sdk.Communication.Discovery.Bluetooth;
using Alrinor.Sdk.Core.Communication.Bluetooth;
using Alrinor.Sdk.Core.Communication.ConnectionStates;
using Alrinor.Sdk.Core.Communication.DeviceChannels;
using Alrinor.Sdk.Core.Communication.DeviceInfo;
using Xunit;

namespace CsTests.AlrinorSdk
{
    public class ConnectionStateTests
    {
        private static async Task<BluetoothDeviceChannel> Channel()
        {
            // No Bluetooth radio on this machine: the availability service reports it off.
            var bluetooth = new BluetoothAvailabilityService();
            await bluetooth.Initialize();
            var deviceInfo = new BluetoothDeviceInfo(null, "BluetoothLE#0001", "DISTO D810 1234567");
            return new BluetoothDeviceChannel(deviceInfo, null, null, null, bluetooth, null, null);
        }

        [Fact]
        public async Task ConnectWithoutRadioFailsAndEndsDisconnected()
        {
            var channel = await Channel();
            var states = new List<ConnectionState>();
            channel.ConnectionStateChanged += (s, e) => states.Add(e.ConnectionState);

            var result = await channel.Connect();

            Assert.False(result.Connected);
            Assert.IsType<BluetoothConnectionException>(result.Exception);
            Assert.Equal(new[] { ConnectionState.Connecting, ConnectionState.Disconnecting, ConnectionState.Disconnected }, states.ToArray());
            Assert.IsType<DisconnectedState>(channel.ConnectionState);

            // A connect cancelled before it starts also fails and ends disconnected.
            result = await channel.Connect(new CancellationToken(true));
            Assert.False(result.Connected);
            Assert.IsType<DisconnectedState>(channel.ConnectionState);
        }

        [Fact]
        public async Task StatesAllowOnlyTheirOwnMoves()
        {
            var channel = await Channel();

            // Connecting is allowed only from Disconnected.
            channel.ConnectionState = new ConnectedState(channel);
            await Assert.ThrowsAsync<InvalidOperationException>(() => channel.Connect());

            // The interface going off and on again returns to where it was: a lost connection if it
            // was connected, disconnected if it was not.
            new InterfaceOfflineState(channel, new DisconnectedState(channel)).Next(false);
            Assert.IsType<DisconnectedState>(channel.ConnectionState);
            var offline = new InterfaceOfflineState(channel, new ConnectedState(channel));
            Assert.False(offline.CanConnect);
            offline.Next(false);
            Assert.IsType<LostConnectionState>(channel.ConnectionState);

            // A lost connection is reconnected; disconnecting from there goes through Disconnecting.
            channel.ConnectionState.Next(false);
            Assert.IsType<ReconnectingState>(channel.ConnectionState);
            channel.ConnectionState.Next(true);
            Assert.IsType<DisconnectingState>(channel.ConnectionState);
        }

        private class QuickReplyHandler : ITransmissionHandler
        {
            public event EventHandler TransmissionFinished;
            public Task TransmissionStart(string command, TimeSpan timeout) => Task.CompletedTask;
            public void Finish() => TransmissionFinished?.Invoke(this, EventArgs.Empty);
        }

        private class QuickReplyCharacteristic : IGattCharacteristic
        {
            private readonly QuickReplyHandler _handler;
            public QuickReplyCharacteristic(QuickReplyHandler handler) { _handler = handler; }
            public event EventHandler<GattCharacteristicValueChangedEventArgs> ValueChanged { add { } remove { } }
            public string Id => "DS_COMMAND";
            public GattCharacteristicProperties CharacteristicProperties => default(GattCharacteristicProperties);

            public Task<GattCommunicationStatus> WriteValueAsync(byte[] bytes)
            {
                // The device answers before the write call has returned.
                _handler.Finish();
                return Task.FromResult(GattCommunicationStatus.Success);
            }

            public Task<IGattReadResult> ReadValueAsync(BluetoothCacheMode uncached) => throw new NotSupportedException();
            public Task WriteCharacteristicConfigurationDescriptorAsync(GattClientCharacteristicConfigurationDescriptorValue value) => Task.CompletedTask;
        }

        [Fact]
        public async Task CommandAnsweredDuringItsWriteReturnsWithoutWaitingForTheTimeout()
        {
            var handler = new QuickReplyHandler();
            var characteristics = new Dictionary<string, IGattCharacteristic> { { "DS_COMMAND", new QuickReplyCharacteristic(handler) } };
            var executor = new BluetoothCommandExecutor(characteristics, handler);

            var send = executor.SendCommand("Distance", new byte[] { 0x67 }, TimeSpan.FromSeconds(10), "DS_COMMAND");

            Assert.Same(send, await Task.WhenAny(send, Task.Delay(3000)));
            await send;
        }
    }
}
