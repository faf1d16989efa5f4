using System;

namespace Brimeto.Brasatec.Connection
{
    /// <summary>
    /// Raised when the link to a sensor changes state.
    /// </summary>
    public class ConnectionStateChangedEventArgs : EventArgs
    {
        private readonly ISensor sensor;
        private readonly ConnectionState connectionState;

        public ConnectionStateChangedEventArgs(ConnectionState connectionState)
            : this(null, connectionState)
        {
        }

        public ConnectionStateChangedEventArgs(ISensor sensor, ConnectionState connectionState)
        {
            this.sensor = sensor;
            this.connectionState = connectionState;
        }

        /// <summary>
        /// The sensor whose link changed; null for a communicator's own link.
        /// </summary>
        public ISensor Sensor
        {
            get { return sensor; }
        }

        public ConnectionState ConnectionState
        {
            get { return connectionState; }
        }
    }
}
