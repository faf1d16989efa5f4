// ReSharper disable InconsistentNaming
namespace Brimeto.Types
{
    /// <summary>
    /// Low level Definition of XNP Device
    /// </summary>
    internal interface IInterfaceDefinition
    {
        #region "  === Methods ==="
        /// <summary>
        /// the ID of the Interface
        /// </summary>
        int InterfaceId { get; }
        /// <summary>
        /// the Name of the Interface
        /// </summary>
        string InterfaceName { get; }
        /// <summary>
        /// The methods and events that belong to this interface.
        /// </summary>
        IMethodDefinition[] InterfaceMethods { get; }
        IEventDefinition[] InterfaceEvents { get; }
        #endregion
    }
}
