/*
 * Exposes a library ITCPCommunicator through the ITCPCommunicatorProxy interface. Connect, cancel,
 * disconnect and message push forward straight to the wrapped communicator. Connection-state
 * listeners go through an EventRelay, which uses this class's add and remove methods for
 * ConnectionStateChanged and converts each state with ConnectionStateMappingTable before calling
 * the listener. Received messages reach a proxy listener through a delegate assigned to the
 * communicator. setTarget sets the IP address and port that the next connection will use.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Bridge.Connection
{
    using System;
    using App.BrasatecDriver;
    using Brimeto.Brasatec.Connection;
    using Wrapper;

    public class TCPCommunicatorProxy : ITCPCommunicatorProxy
    {
        private readonly ITCPCommunicator mCommunicator;
        private readonly EventRelay<IConnectionStateChangedListenerProxy, ConnectionStateChangedEventArgs> mConnectionStateBridge;


        public TCPCommunicatorProxy(ITCPCommunicator communicator)
        {
            mCommunicator = communicator;
            mConnectionStateBridge = new EventRelay<IConnectionStateChangedListenerProxy, ConnectionStateChangedEventArgs>(addConnectionStateChangedHandler, removeConnectionStateChangedHandler, connectionState);
        }

        public override bool connect()
        {
            return mCommunicator.Connect();
        }

        public override bool cancelConnect()
        {
            return mCommunicator.CancelConnect();
        }

        public override bool disconnect()
        {
            return mCommunicator.Disconnect();
        }

        public override void pushMessage(byte[] message)
        {
            mCommunicator.PushMessage(message);
        }

        public override void setMessageReceivedListener(IMessageReceivedListenerProxy listener)
        {
            // Assignment, not +=, so only one message listener is active: a later call replaces
            // the earlier one. The listener gets the byte buffer and its length as an unsigned
            // count.
            mCommunicator.MessageReceived = (sender, e) => listener.onMessageReceived(e.Bytes, (uint)e.Length);
        }

        public override void addConnectionStateChangedListener(IConnectionStateChangedListenerProxy listener)
        {
            mConnectionStateBridge.Subscribe(listener);
        }

        public override void removeConnectionStateChangedListener(IConnectionStateChangedListenerProxy listener)
        {
            mConnectionStateBridge.Unsubscribe(listener);
        }

        public override bool setTarget(string ipAddress, int port)
        {
            // With no communicator, the call returns false and changes nothing. Otherwise the
            // address and port are both set and the call reports true.
            if (mCommunicator == null)
            {
                return false;
            }

            mCommunicator.IpAddress = ipAddress;
            mCommunicator.Port = port;
            return true;
        }

        private void addConnectionStateChangedHandler(EventHandler<ConnectionStateChangedEventArgs> method)
        {
            mCommunicator.ConnectionStateChanged += method;
        }

        private void removeConnectionStateChangedHandler(EventHandler<ConnectionStateChangedEventArgs> method)
        {
            mCommunicator.ConnectionStateChanged -= method;
        }

        #region Builder for ITCPCommunicatorProxy

        private static void connectionState(IConnectionStateChangedListenerProxy listener, ConnectionStateChangedEventArgs e)
        {
            // For example, ConnectionState.Connecting reaches the listener as CS_CONNECTING.
            listener.onConnectionStateChanged(ConnectionStateMappingTable.Map.MapKeyToValue(e.ConnectionState));
        }

        #endregion
    }
}
