namespace Alrinor.Sdk.Common.Internal.Communication
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// A Bluetooth LE characteristic that the commands file names, with its service.
    /// </summary>
    [ComVisible(true)]
    public interface IBluetoothCharacteristic
    {
        string Uuid { get; }

        string Name { get; }

        IBluetoothService Service { get; }
    }
}
