namespace Brimeto.Core.Serial
{
    /// <summary>
    /// Event Id
    /// </summary>
    internal enum EventId : byte
    {
        /// <summary>
        /// Data has been received on the Serial link.
        /// Only valid if traffic logging is enabled for the Serial Interface.
        /// </summary>
        DataIn = 101,

        /// <summary>
        /// Data have been transmitted on the Serial link.
        /// </summary>
        DataOut = 102
    }

    /// <summary>
    /// Serial link function ids, separate from the DataIn and DataOut event ids.
    /// </summary>
    internal enum FunctionId : byte
    {
        Open = 0x01,
        Close = 0x02
    }
}
