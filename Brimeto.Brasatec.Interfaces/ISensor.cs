using System;
using System.Collections.Generic;
using Brimeto.Brasatec.Connection;

namespace Brimeto.Brasatec
{
    /// <summary>
    /// A sensor (instrument) created by a driver: its connection and its feature interfaces.
    /// </summary>
    public interface ISensor : IBrasatecInterfaceProvider, IDisposable
    {
        IConnectionParameter CreateConnectionParameter(ConnectionParameterType connectionParameterType);

        void Connect(ConnectionSettings connectionSettings);

        void CancelConnect();

        void Disconnect();

        void Disconnect(DisconnectMode disconnectMode);

        IEnumerable<DisconnectMode> ListSupportedDisconnectModes();

        IEnumerable<ConnectionType> ListSupportedConnectionTypes();

        IEnumerable<ConnectionParameterType> ListSupportedConnectionParameterTypes(ConnectionType connectionType);

        bool IsSupported(DisconnectMode disconnectMode);

        bool IsSupported(ConnectionType connectionType);

        bool IsSupported(ConnectionType connectionType, ConnectionParameterType connectionParametertype);

        ConnectionSettings ConnectionSettings { get; }

        ConnectionState ConnectionState { get; }

        event EventHandler<ConnectionStateChangedEventArgs> ConnectionStateChanged;

        event EventHandler DisconnectRequested;

        event EventHandler<SensorErrorEventArgs> ErrorOccurred;

        IAsyncResult BeginConnect(ConnectionSettings connectionSettings, AsyncCallback callback, object state);

        IAsyncResult BeginConnect(ConnectionSettings connectionSettings, AsyncCallback callback);

        void EndConnect(IAsyncResult asyncResult);

        IAsyncResult BeginCancelConnect(AsyncCallback callback, object state);

        IAsyncResult BeginCancelConnect(AsyncCallback callback);

        void EndCancelConnect(IAsyncResult asyncResult);

        IAsyncResult BeginDisconnect(DisconnectMode disconnectMode, AsyncCallback callback, object state);

        IAsyncResult BeginDisconnect(AsyncCallback callback, object state);

        IAsyncResult BeginDisconnect(AsyncCallback callback);

        IAsyncResult BeginDisconnect(DisconnectMode disconnectMode, AsyncCallback callback);

        void EndDisconnect(IAsyncResult asyncResult);
    }
}
