namespace Brimeto.Core.Variables
{
    /// <summary>
    /// Function Id
    /// </summary>
    internal enum FunctionId : byte
    {
        /// <summary>
        /// Ids are not contiguous: 0xE8 is never assigned, and PtVarClearCommit (0xEE) sits between
        /// TVarGetIdList and TVarGet.
        /// </summary>
        PtVarCommit        = 0xE6,
        /// <summary>
        /// Sets single temporary variable
        /// </summary>
        TVarCommit         = 0xE7,
        PVarGetIdList      = 0xE9,
        PVarGet            = 0xEA,
        PVarClear          = 0xEB,
        PVarStore          = 0xEC,
        TVarGetIdList      = 0xED,
        PtVarClearCommit   = 0xEE,
        TVarGet            = 0xEF
    }
}
