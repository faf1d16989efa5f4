using System;
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.DriverProxy.Common.Bridge.Connection;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Xunit;

namespace CsTests.CarpoDrivers
{
    /// <summary>
    /// The communicator a connection parameter hands to the native driver (042 CommunicatorProxy):
    /// the driver adds and removes its connection state listeners on it.
    /// </summary>
    public class CommonProxyTests
    {
        private class Communicator : ICommunicator
        {
            public ConnectionState ConnectionState { get { return ConnectionState.Disconnected; } }
            public bool Connect() { return true; }
            public bool CancelConnect() { return true; }
            public bool Disconnect() { return true; }
            public void PushMessage(byte[] message) { }
            public EventHandler<MessageReceivedArgs> MessageReceived { get; set; }
            public event EventHandler<ConnectionStateChangedEventArgs> ConnectionStateChanged;

            public void Raise(ConnectionState state)
            {
                ConnectionStateChanged?.Invoke(this, new ConnectionStateChangedEventArgs(state));
            }
        }

        private class Listener : IConnectionStateChangedListenerProxy
        {
            public int Calls;
            public override void onConnectionStateChanged(ConnectionStateProxy state) { Calls++; }
        }

        [Fact]
        public void ListenerAddedTwiceAndRemovedOnce_StillHearsTheConnectionState()
        {
            var communicator = new Communicator();
            var listener = new Listener();
            var proxy = new CommunicatorProxy(communicator);

            proxy.addConnectionStateChangedListener(listener);
            proxy.addConnectionStateChangedListener(listener);
            proxy.removeConnectionStateChangedListener(listener);
            communicator.Raise(ConnectionState.Connected);

            Assert.Equal(1, listener.Calls);
        }
    }
}
