/*
 * A state that remembers which state came before it, so that leaving it can return to a matching
 * outcome. A requested disconnect goes to Disconnecting. Otherwise a channel that was Disconnected
 * goes back to Disconnected, and any other channel goes to LostConnection, which leads on to
 * Reconnecting.
 */
using Alrinor.Sdk.Common.Internal.Communication;
using Alrinor.Sdk.Common.Internal.Device.Abstractions;
using Alrinor.Sdk.Common.Public.Device;
using Alrinor.Sdk.Common.Public.Enums;

namespace Alrinor.Sdk.Core.Communication.ConnectionStates
{
    internal class InterfaceOfflineState : IConnectionStateInternal
    {
        private readonly IDeviceChannel _deviceChannel;
        /// <summary>
        /// The state that was current when this one was created. Next reads it only to pick the
        /// non-disconnect successor.
        /// </summary>
        private readonly IConnectionStateInternal _previousConnectionState;

        internal InterfaceOfflineState(IDeviceChannel deviceChannel, IConnectionStateInternal previousConnectionState)
        {
            _deviceChannel = deviceChannel;
            _previousConnectionState = previousConnectionState;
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
                // Only a DisconnectedState predecessor returns to Disconnected. For example, a
                // channel that was Connected or Reconnecting goes to LostConnection instead, so
                // the reconnect path takes over.
                if (_previousConnectionState is DisconnectedState)
                {
                    _deviceChannel.ConnectionState = new DisconnectedState(_deviceChannel);
                }
                else
                {
                    _deviceChannel.ConnectionState = new LostConnectionState(_deviceChannel);
                }
            }
        }

        public bool CanConnect => false;
        public bool CanDisconnect => true;
        public bool CanSendCommands => false;
        public ConnectionState ConnectionState => ConnectionState.InterfaceOffline;
    }
}
