/*
 * Holds a Bluetooth device's address and name, both fixed at construction. The constructor takes
 * the address first and the name second.
 */
using Brimeto.Brasatec.Interfaces.Gnss.Rtk;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Rtk
{
    public class BluetoothDevice : IBluetoothDevice
    {
        public BluetoothDevice( string adress, string name )
        {
            Name = name;
            Address = adress;
        }

        public string Name { get; private set; }
        public string Address { get; private set; }
    }
}
