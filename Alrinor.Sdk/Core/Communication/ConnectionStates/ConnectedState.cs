/*
 * The state a device channel is in once connected, and the only state besides Updating that allows
 * commands. Each state notifies the channel from its constructor, and Next installs a successor on
 * the channel. From here a requested disconnect leads to Disconnecting, and any other advance
 * leads to LostConnection.
 */
using Alrinor.Sdk.Common.Internal.Communication;
using Alrinor.Sdk.Common.Internal.Device.Abstractions;
using Alrinor.Sdk.Common.Public.Device;
using Alrinor.Sdk.Common.Public.Enums;

namespace Alrinor.Sdk.Core.Communication.ConnectionStates
{
    internal class ConnectedState : IConnectionStateInternal
    {
        private readonly IDeviceChannel _deviceChannel;

        internal ConnectedState(IDeviceChannel deviceChannel)
        {
            _deviceChannel = deviceChannel;
            // In an assignment such as `ConnectionState = new ConnectedState(...)` the constructor
            // runs first, so listeners hear about the new state before the channel's
            // ConnectionState property points to it.
            deviceChannel.OnConnectionStateChanged(ConnectionState);
        }

        public void Next(bool disconnecting)
        {
            if (disconnecting)
            {
                _deviceChannel.ConnectionState = new DisconnectingState(_deviceChannel);
            }
            else
            {
                _deviceChannel.ConnectionState = new LostConnectionState(_deviceChannel);
            }
        }

        public bool CanConnect => false;
        public bool CanDisconnect => true;
        public bool CanSendCommands => true;
        public ConnectionState ConnectionState => ConnectionState.Connected;
    }
}
