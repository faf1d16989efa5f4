/*
 * Exposes an ICommunicator through the proxy-side ICommunicatorProxy interface. The connect,
 * cancel, disconnect and pushMessage calls pass straight to the wrapped communicator and return
 * its results. Connection-state listeners go through an EventRelay. The relay is given the add and
 * remove methods for the communicator's ConnectionStateChanged event, plus a callback that maps
 * each ConnectionState to a ConnectionStateProxy through a mapping table before it calls the
 * listener's onConnectionStateChanged.
 */
using System;
using App.BrasatecDriver;
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;

namespace Brimeto.Brasatec.DriverProxy.Common.Bridge.Connection
{
    /// <summary>
    /// Provides support for data exchange with the instrument through the communication interface
    /// </summary>
    public class CommunicatorProxy : ICommunicatorProxy
    {
        private readonly ICommunicator _communicator;
        private readonly EventRelay<IConnectionStateChangedListenerProxy, ConnectionStateChangedEventArgs> _connectionStateChangedEvents;

        public CommunicatorProxy(ICommunicator communicator)
        {
            _communicator = communicator;
            // establish a connection with the event
            _connectionStateChangedEvents =
                new EventRelay<IConnectionStateChangedListenerProxy, ConnectionStateChangedEventArgs>(
                    AddConnectionStateChangedEventHandler, RemoveConnectionStateChangedEventHandler,
                    (listener, e) => listener.onConnectionStateChanged(DriverCommon.MappingTable<ConnectionStateMappingTable, ConnectionState, ConnectionStateProxy>.Map.MapKeyToValue(e.ConnectionState)));
        }

        public override bool connect()
        {
            // The wrapped communicator's result is returned unchanged.
            return _communicator.Connect();
        }

        public override bool cancelConnect()
        {
            return _communicator.CancelConnect();
        }

        public override bool disconnect()
        {
            return _communicator.Disconnect();
        }

        public override void addConnectionStateChangedListener(IConnectionStateChangedListenerProxy listener)
        {
            // Listener registration goes only through the relay, which uses the add and remove
            // methods below to reach the communicator's event.
            _connectionStateChangedEvents.Subscribe(listener);
        }

        public override void removeConnectionStateChangedListener(IConnectionStateChangedListenerProxy listener)
        {
            _connectionStateChangedEvents.Unsubscribe(listener);
        }

        public override void pushMessage(byte[] message)
        {
            _communicator.PushMessage(message);
        }

        /// <summary>
        /// For removal to work, the relay must pass the same delegate instance here and to the
        /// remove method, because event removal matches delegates by equality.
        /// </summary>
        private void AddConnectionStateChangedEventHandler(EventHandler<ConnectionStateChangedEventArgs> method)
        {
            _communicator.ConnectionStateChanged += method;
        }

        private void RemoveConnectionStateChangedEventHandler(EventHandler<ConnectionStateChangedEventArgs> method)
        {
            _communicator.ConnectionStateChanged -= method;
        }
    }
}
