using Brimeto.Brasatec.Connection;

namespace Brimeto.Brasatec.DriverCommon.Connection
{
    /// <summary>
    /// A Bluetooth peer reached through an outgoing COM port.
    /// </summary>
    public class BluetoothParameterComPort : IBluetoothParameterComPort
    {
        private int _Port;

        public virtual int Port
        {
            get { return _Port; }
            set { _Port = value; }
        }

        public BluetoothParameterType Type
        {
            get { return BluetoothParameterType.ComPort; }
        }
    }
}
