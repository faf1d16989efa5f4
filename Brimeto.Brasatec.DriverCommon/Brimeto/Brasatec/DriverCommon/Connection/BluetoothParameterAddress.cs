using Brimeto.Brasatec.Connection;

namespace Brimeto.Brasatec.DriverCommon.Connection
{
    /// <summary>
    /// A Bluetooth peer named by its device address.
    /// </summary>
    public class BluetoothParameterAddress : IBluetoothParameterAddress
    {
        private string _Address;

        public virtual string Address
        {
            get { return _Address; }
            set { _Address = value; }
        }

        public BluetoothParameterType Type
        {
            get { return BluetoothParameterType.Address; }
        }
    }
}
