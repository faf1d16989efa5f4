/*
 * The state a device channel is in while it re-establishes a lost link. It is reached from
 * LostConnection, and commands stay blocked until the channel advances to Connected. A requested
 * disconnect leaves for Disconnecting instead.
 */
using Alrinor.Sdk.Common.Internal.Communication;
using Alrinor.Sdk.Common.Internal.Device.Abstractions;
using Alrinor.Sdk.Common.Public.Device;
using Alrinor.Sdk.Common.Public.Enums;

namespace Alrinor.Sdk.Core.Communication.ConnectionStates
{
    internal class ReconnectingState : IConnectionStateInternal
    {
        private readonly IDeviceChannel _deviceChannel;

        internal ReconnectingState(IDeviceChannel deviceChannel)
        {
            _deviceChannel = deviceChannel;
            _deviceChannel.OnConnectionStateChanged(ConnectionState);
        }

        public void Next(bool disconnecting = false)
        {
            if (disconnecting)
            {
                _deviceChannel.ConnectionState = new DisconnectingState(_deviceChannel);
            }
            else
            {
                // Success in reconnecting goes straight to Connected, the same state a first
                // connect reaches from Connecting.
                _deviceChannel.ConnectionState = new ConnectedState(_deviceChannel);
            }
        }

        public bool CanConnect => false;
        public bool CanDisconnect => true;
        public bool CanSendCommands => false;
        public ConnectionState ConnectionState => ConnectionState.Reconnecting;
    }
}
