namespace Brimeto.Core.OneWireManagement
{
    /// <summary>
    /// Function Id
    /// </summary>
    internal enum FunctionId : byte
    {
        /// <summary>
        /// Function ids numbered from 1 within this interface.
        /// </summary>
        ClearOneWireCache = 1,
        ReadOneWireCache = 2
    }
}
