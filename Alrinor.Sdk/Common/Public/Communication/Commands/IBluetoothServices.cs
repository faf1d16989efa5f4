namespace Alrinor.Sdk.Common.Public.Communication.Commands
{
    using System.Collections.Generic;
    using System.Runtime.InteropServices;
    using Internal.Communication;

    /// <summary>
    /// Interface for available bluetooth services and characteristics set.
    /// </summary>
    [ComVisible(true)]
    public interface IBluetoothServices
    {
        /// <summary>
        /// Gets the characteristics collection.
        /// </summary>
        IEnumerable<IBluetoothCharacteristic> Characteristics { get; }

        /// <summary>
        /// Gets the dictionary of available Bluetooth service UIDs and collection of it's characteristics UIDs.
        /// </summary>
        IDictionary<string, IBluetoothService> Services { get; }
    }
}
