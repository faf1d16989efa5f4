/*
 * Exposes a library ISerialCommunicator through the ISerialCommunicatorProxy interface. Connect,
 * disconnect, message push, port, serial parameters and the break, DTR and RTS lines forward
 * straight to the wrapped communicator and return its results. Connection-state listeners are not
 * attached to the communicator directly. Instead they go through an EventRelay, which is given
 * this class's add and remove methods for the communicator's ConnectionStateChanged event and a
 * callback that turns each event into a listener call. That callback converts the library state to
 * a ConnectionStateProxy value through ConnectionStateMappingTable.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Bridge.Connection
{
    using System;
    using App.BrasatecDriver;
    using Brimeto.Brasatec.Connection;
    using Wrapper;

    public class SerialCommunicatorProxy : ISerialCommunicatorProxy
    {
        private readonly ISerialCommunicator mCommunicator;
        /// <summary>
        /// Subscribing and unsubscribing proxy listeners both go through this single relay, so the
        /// same listener instance must be passed to remove it again.
        /// </summary>
        private readonly EventRelay<IConnectionStateChangedListenerProxy, ConnectionStateChangedEventArgs> mConnectionStateBridge;


        public SerialCommunicatorProxy(ISerialCommunicator communicator)
        {
            mCommunicator = communicator;
            // The relay receives the attach and detach methods together with connectionState, so
            // it can manage the communicator event itself and deliver each change to a listener.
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

        public override void addConnectionStateChangedListener(IConnectionStateChangedListenerProxy listener)
        {
            mConnectionStateBridge.Subscribe(listener);
        }

        public override void removeConnectionStateChangedListener(IConnectionStateChangedListenerProxy listener)
        {
            mConnectionStateBridge.Unsubscribe(listener);
        }

        public override void pushMessage(byte[] message)
        {
            mCommunicator.PushMessage(message);
        }

        public override void setPort(int port)
        {
            mCommunicator.Port = port;
        }

        public override int getPort()
        {
            return mCommunicator.Port;
        }

        /// <summary>
        /// The four framing values are forwarded unchanged; no range check happens here.
        /// </summary>
        public override void setSerialParameter(int baudrate, int databit, int stopbit, char parity)
        {
            mCommunicator.SetSerialParameter(baudrate, databit, stopbit, parity);
        }

        public override void setBreak(bool on)
        {
            mCommunicator.SetBreak(on);
        }

        public override void setDTR(bool on)
        {
            mCommunicator.SetDTR(on);
        }

        public override void setRTS(bool on)
        {
            mCommunicator.SetRTS(on);
        }

        private void addConnectionStateChangedHandler(EventHandler<ConnectionStateChangedEventArgs> method)
        {
            // Called by the relay, not by proxy clients.
            mCommunicator.ConnectionStateChanged += method;
        }

        private void removeConnectionStateChangedHandler(EventHandler<ConnectionStateChangedEventArgs> method)
        {
            mCommunicator.ConnectionStateChanged -= method;
        }

        #region Builder for ISerialCommunicatorProxy

        private static void connectionState(IConnectionStateChangedListenerProxy listener, ConnectionStateChangedEventArgs e)
        {
            // The state is mapped from library key to proxy value; for example,
            // ConnectionState.LinkDown arrives as CS_LINKDOWN. The table holds no pair for
            // CS_CONNECTIONLOST, so that value is never produced here.
            listener.onConnectionStateChanged(ConnectionStateMappingTable.Map.MapKeyToValue(e.ConnectionState));
        }

        #endregion
    }
}
