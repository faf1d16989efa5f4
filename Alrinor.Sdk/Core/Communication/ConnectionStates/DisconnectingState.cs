/*
 * The short state a device channel is in while tearing down a connection. Connecting,
 * disconnecting and commands are all refused until it finishes.
 */
using Alrinor.Sdk.Common.Internal.Communication;
using Alrinor.Sdk.Common.Internal.Device.Abstractions;
using Alrinor.Sdk.Common.Public.Device;
using Alrinor.Sdk.Common.Public.Enums;

namespace Alrinor.Sdk.Core.Communication.ConnectionStates
{
    internal class DisconnectingState : IConnectionStateInternal
    {
        private readonly IDeviceChannel _deviceChannel;

        internal DisconnectingState(IDeviceChannel deviceChannel)
        {
            _deviceChannel = deviceChannel;
            deviceChannel.OnConnectionStateChanged(ConnectionState);
        }

        public void Next(bool disconnecting = false)
        {
            // The flag is ignored, so any advance completes the teardown to Disconnected.
            _deviceChannel.ConnectionState = new DisconnectedState(_deviceChannel);
        }

        public bool CanConnect => false;
        /// <summary>
        /// Disconnecting again while a disconnect is already running is refused, so the teardown is
        /// not started twice.
        /// </summary>
        public bool CanDisconnect => false;
        public bool CanSendCommands => false;
        public ConnectionState ConnectionState => ConnectionState.Disconnecting;
    }
}
