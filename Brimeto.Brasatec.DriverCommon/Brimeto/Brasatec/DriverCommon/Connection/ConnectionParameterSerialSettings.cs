/*
 * Holds a serial port number and a communicator for a serial connection, and always reports the
 * Serial type.
 */
using Brimeto.Brasatec.Connection;

namespace Brimeto.Brasatec.DriverCommon.Connection
{
    public class ConnectionParameterSerialSettings : IConnectionParameterSerialSettings
    {
        private int _Port;
        private ICommunicator _Communicator;

        /// <summary>
        /// Stored as an int with no range check. The default is 0.
        /// </summary>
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

        public ConnectionParameterType Type
        {
            get { return ConnectionParameterType.Serial; }
        }
    }
}
