namespace Brimeto.Core.CmdMgr
{
    #region Enumerators

    /// <summary>
    /// Enumerator defining command manager events
    /// </summary>
    internal enum EventId : byte
    {
        /// <summary>
        ///CommandCompleted = 2 
        /// </summary>
        CommandCompleted = 0x02,
        /// <summary>
        ///IssueComplete = 1 
        /// </summary>
        IssueComplete = 0x01
    }

    /// <summary>
    /// Enumerator defining command manager functions
    /// </summary>
    internal enum FunctionId : byte
    {
        /// <summary>
        ///OpenCommand = 1 
        /// </summary>
        OpenCommand = 0x01,
        /// <summary>
        ///CloseCommand = 2 
        /// </summary>
        CloseCommand = 0x02,
        /// <summary>
        ///QueryCommand = 3 
        /// </summary>
        QueryCommand = 0x03
    }

    /// <summary>
    /// The query command states
    /// </summary>
    internal enum QueryStatus : uint
    {
        /// <summary>
        ///None = 0 
        /// </summary>
        None = 0x00000000,
        /// <summary>
        ///Completed = 1 
        /// </summary>
        Completed = 0x00000001,
        /// <summary>
        ///InProgress = 2 
        /// </summary>
        InProgress = 0x00000002,
        /// <summary>
        ///Closed = 3 
        /// </summary>
        Closed = 0x00000003,
        /// <summary>
        ///Failed = 4 
        /// </summary>
        Failed = 0x00000004
    }
    #endregion
    #region Structures
    #endregion
}
