/*
 * Holds the UUID and name of one Bluetooth characteristic together with the service that owns it,
 * all set once in the constructor and exposed read-only, also to COM clients.
 */
using Alrinor.Sdk.Common.Internal.Communication;
using System.Runtime.InteropServices;

namespace Alrinor.Sdk.Core.Communication.Bluetooth
{
    [ComVisible(true)]
    public class BluetoothCharacteristic : IBluetoothCharacteristic
    {
        public BluetoothCharacteristic(IBluetoothService service, string uuid, string name)
        {
            Service = service;
            Uuid = uuid;
            Name = name;
        }

        public string Uuid { get; }
        public string Name { get; }
        public IBluetoothService Service { get; }
    }
}
