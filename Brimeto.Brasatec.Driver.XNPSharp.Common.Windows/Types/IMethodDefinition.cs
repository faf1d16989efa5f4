using Brimeto.Types.Devices;

namespace Brimeto.Types
{
    /// <summary>
    /// Low level Definition of XNP Device
    /// </summary>
    internal interface IMethodDefinition
    {
        #region "  === Methods ==="
        /// <summary>
        /// the ID of the method
        /// </summary>
        int MethodId { get; }
        /// <summary>
        /// the name of the Method
        /// </summary>
        string MethodName { get; }
        // --- Type According Methods
        /// <summary>
        /// offers the definition of the data type of the request
        /// </summary>
        DeviceFuncBase RequestDefinition { get; }
        /// <summary>
        /// offers the definition of the data type of the response
        /// </summary>
        DeviceFuncBase ResponseDefinition { get; }
        #endregion
    }
}
