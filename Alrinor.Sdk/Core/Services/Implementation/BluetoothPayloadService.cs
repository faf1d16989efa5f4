using Alrinor.Sdk.Common.Internal.Services;

namespace Alrinor.Sdk.Core.Services.Implementation
{
    /// <summary>
    /// A Bluetooth DISTO takes the command text as it is, written to its command characteristic.
    /// </summary>
    internal class BluetoothPayloadService : PayloadServiceBase, IBluetoothPayloadService
    {
    }
}
