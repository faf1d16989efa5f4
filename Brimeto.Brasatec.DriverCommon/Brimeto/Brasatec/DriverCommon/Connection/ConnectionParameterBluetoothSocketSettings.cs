/*
 * Bluetooth socket connection settings built on BluetoothSettingsBase. It adds a settable
 * communicator and a constant display name, and always reports the BluetoothSocket type.
 */
using Brimeto.Brasatec.Connection;

namespace Brimeto.Brasatec.DriverCommon.Connection
{
    public class ConnectionParameterBluetoothSocketSettings : BluetoothSettingsBase, IConnectionParameterBluetoothSocketSettings
    {
        public ConnectionParameterBluetoothSocketSettings() 
        {
        }

        private ICommunicator _Communicator;
        public virtual ICommunicator Communicator
        {
            get { return _Communicator; }
            set { _Communicator = value; }
        }

        /// <summary>
        /// Returns the same fixed label for every instance. Being virtual, a subclass can replace
        /// it.
        /// </summary>
        public virtual string Name
        {
            get { return "Bluetooth Address"; }
        }

        public ConnectionParameterType Type
        {
            get { return ConnectionParameterType.BluetoothSocket; }
        }
    }
}
