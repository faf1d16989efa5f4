/*
 * Holds host, port and communicator settings for an IP connection. All three are unchecked
 * read-write values, and the type tag is IP.
 */
using Brimeto.Brasatec.Connection;

namespace Brimeto.Brasatec.DriverCommon.Connection
{
    public class ConnectionParameterIPSettings : IConnectionParameterIPSettings
    {
        private string _Host;
        private int _Port;
        private ICommunicator _Communicator;

        public virtual string Host
        {
            get { return _Host; }
            set { _Host = value; }
        }

        public virtual int Port
        {
            get { return _Port; }
            set { _Port = value; }
        }

        public virtual ICommunicator Communicator
        {
            get { return _Communicator; }
            set { _Communicator = value; }
        }

        /// <summary>
        /// Virtual so that ConnectionParameterWifiSettings can reuse these fields while reporting
        /// Wifi instead.
        /// </summary>
        public virtual ConnectionParameterType Type
        {
            get { return ConnectionParameterType.IP; }
        }
    }
}
