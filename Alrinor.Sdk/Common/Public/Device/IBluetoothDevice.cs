namespace Alrinor.Sdk.Common.Public.Device
{
    using System.Runtime.InteropServices;
    using Communication.Commands;

    /// <summary>
    /// A DISTO device connected over Bluetooth.
    /// </summary>
    [ComVisible(true)]
    public interface IBluetoothDevice : IDevice<IBluetoothCommands>
    {
    }
}
