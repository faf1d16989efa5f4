/*
 * The state a device channel is in while a connection is being set up. Commands are blocked, but a
 * disconnect is still allowed. The channel advances from here to Connected, or to Disconnecting
 * when asked to disconnect.
 */
using Alrinor.Sdk.Common.Internal.Communication;
using Alrinor.Sdk.Common.Internal.Device.Abstractions;
using Alrinor.Sdk.Common.Public.Device;
using Alrinor.Sdk.Common.Public.Enums;

namespace Alrinor.Sdk.Core.Communication.ConnectionStates
{
    internal class ConnectingState : IConnectionStateInternal
    {
        private readonly IDeviceChannel _deviceChannel;

        internal ConnectingState(IDeviceChannel deviceChannel)
        {
            _deviceChannel = deviceChannel;
            _deviceChannel.OnConnectionStateChanged(ConnectionState);
        }

        /// <summary>
        /// The parameter defaults to false, so a plain `Next()` call finishes the connect, for
        /// example Connecting becomes Connected.
        /// </summary>
        public void Next(bool disconnecting = false)
        {
            if (disconnecting)
            {
                _deviceChannel.ConnectionState = new DisconnectingState(_deviceChannel);
            }
            else
            {
                _deviceChannel.ConnectionState = new ConnectedState(_deviceChannel);
            }
        }

        public bool CanConnect => false;
        public bool CanDisconnect => true;
        public bool CanSendCommands => false;
        public ConnectionState ConnectionState => ConnectionState.Connecting;
    }
}
