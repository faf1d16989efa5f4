/*
 * The state that YetiDeviceChannel sets after reconnecting in update mode. Commands are allowed
 * here, as in Connected.
 */
using Alrinor.Sdk.Common.Internal.Communication;
using Alrinor.Sdk.Common.Internal.Device.Abstractions;
using Alrinor.Sdk.Common.Public.Device;
using Alrinor.Sdk.Common.Public.Enums;

namespace Alrinor.Sdk.Core.Communication.ConnectionStates
{
    internal class UpdatingState : IConnectionStateInternal
    {
        private readonly IDeviceChannel _deviceChannel;

        internal UpdatingState(IDeviceChannel deviceChannel)
        {
            _deviceChannel = deviceChannel;
            deviceChannel.OnConnectionStateChanged(ConnectionState);
        }

        public void Next(bool disconnecting)
        {
            // The flag is ignored, so the only way out of this state is Disconnecting, whatever
            // the caller passes.
            _deviceChannel.ConnectionState = new DisconnectingState(_deviceChannel);
        }

        public bool CanConnect => false;
        public bool CanDisconnect => true;
        public bool CanSendCommands => true;
        public ConnectionState ConnectionState => ConnectionState.Updating;
    }
}
