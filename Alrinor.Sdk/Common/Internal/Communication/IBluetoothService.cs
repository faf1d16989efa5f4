namespace Alrinor.Sdk.Common.Internal.Communication
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// A Bluetooth LE service that the commands file names.
    /// </summary>
    [ComVisible(true)]
    public interface IBluetoothService
    {
        string Uuid { get; }

        string Name { get; }
    }
}
