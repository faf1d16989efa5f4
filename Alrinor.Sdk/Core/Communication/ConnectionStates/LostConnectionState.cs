/*
 * The state entered after a connection drops without being asked to. The normal path goes
 * LostConnection, then Reconnecting, then Connected. Commands are refused meanwhile, but a
 * disconnect may still cut the cycle short.
 */
using Alrinor.Sdk.Common.Internal.Communication;
using Alrinor.Sdk.Common.Internal.Device.Abstractions;
using Alrinor.Sdk.Common.Public.Device;
using Alrinor.Sdk.Common.Public.Enums;

namespace Alrinor.Sdk.Core.Communication.ConnectionStates
{
    internal class LostConnectionState : IConnectionStateInternal
    {
        private readonly IDeviceChannel _deviceChannel;

        internal LostConnectionState(IDeviceChannel deviceChannel)
        {
            _deviceChannel = deviceChannel;
            deviceChannel.OnConnectionStateChanged(ConnectionState);
        }

        public ConnectionState ConnectionState => ConnectionState.LostConnection;
        public bool CanConnect => false;
        public bool CanDisconnect => true;
        public bool CanSendCommands => false;
        public void Next(bool disconnecting = false)
        {
            if (disconnecting)
            {
                _deviceChannel.ConnectionState = new DisconnectingState(_deviceChannel);
            }
            else
            {
                // With the flag false, which is the default, the channel starts recovering by
                // moving to Reconnecting.
                _deviceChannel.ConnectionState = new ReconnectingState(_deviceChannel);
            }
        }
    }
}
