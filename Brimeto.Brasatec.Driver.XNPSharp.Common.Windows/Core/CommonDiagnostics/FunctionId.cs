namespace Brimeto.Core.CommonDiagnostics
{
    #region Enumerators

    /// <summary>
    /// Enumerator defining common diagnostics functions
    /// </summary>
    internal enum FunctionId : byte
    {
        /// <summary>
        ///GetTemperatures = 1 
        /// </summary>
        GetTemperatures = 0x01,
        /// <summary>
        ///GetAdValues = 2 
        /// </summary>
        GetAdValues = 0x02,
        /// <summary>
        ///GetSysInfo = 3 
        /// </summary>
        GetSysInfo = 0x03,
        /// <summary>
        ///SimCapabilityError = 4 
        /// </summary>
        SimCapabilityError = 0x04
    }
    #endregion
    #region Structures
    #endregion
}
