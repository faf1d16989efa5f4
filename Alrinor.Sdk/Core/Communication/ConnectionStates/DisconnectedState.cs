/*
 * The idle state of a device channel, and the only state whose CanConnect is true. Commands and
 * disconnects are both refused here.
 */
using Alrinor.Sdk.Common.Internal.Communication;
using Alrinor.Sdk.Common.Internal.Device.Abstractions;
using Alrinor.Sdk.Common.Public.Device;
using Alrinor.Sdk.Common.Public.Enums;

namespace Alrinor.Sdk.Core.Communication.ConnectionStates
{
    internal class DisconnectedState : IConnectionStateInternal
    {
        private readonly IDeviceChannel _deviceChannel;

        internal DisconnectedState(IDeviceChannel deviceChannel)
        {
            _deviceChannel = deviceChannel;
            deviceChannel.OnConnectionStateChanged(ConnectionState);
        }

        public void Next(bool disconnecting)
        {
            // The disconnecting flag is ignored. Every call starts a connection attempt by moving
            // to Connecting.
            _deviceChannel.ConnectionState = new ConnectingState(_deviceChannel);
        }

        public bool CanConnect => true;
        public bool CanDisconnect => false;
        public bool CanSendCommands => false;
        public ConnectionState ConnectionState => ConnectionState.Disconnected;
    }
}
