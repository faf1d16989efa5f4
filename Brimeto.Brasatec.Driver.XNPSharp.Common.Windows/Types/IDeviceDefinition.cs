// ReSharper disable InconsistentNaming
namespace Brimeto.Types
{
    /// <summary>
    /// the state of a devicedefinition
    /// </summary>
    internal interface IDeviceDefinition
    {
        #region "   === Definition handling ==="

        /// <summary>
        /// The device type, name and interface list that make up one device definition.
        /// </summary>
        int DeviceType { get; }
        string DeviceName { get; }
        IInterfaceDefinition[] Interfaces { get; }

        #endregion
    }
}
