// ReSharper disable InconsistentNaming
using Brimeto.Types.Devices;

namespace Brimeto.Types.Devices
{
    /// <summary>
    /// Low level Definition of XNP protocol
    /// </summary>
    internal interface IProtocolDefinition
    {
        #region "  === Methods ==="
        // --- Type According Methods
        /// <summary>
        /// Offers the Definition of the protocol
        /// </summary>
        DeviceDefinition[] ProtocolDevices { get; }
        #endregion
    }
}
