namespace Alrinor.Sdk.Common.Internal.Discovery
{
    using System.Threading.Tasks;

    /// <summary>
    /// Asks the operating system about a Bluetooth device.
    /// </summary>
    internal interface IBluetoothProvider
    {
        Task<bool> IsPaired(string deviceId);
    }
}
