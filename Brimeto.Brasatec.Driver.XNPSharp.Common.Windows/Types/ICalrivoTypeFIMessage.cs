// ReSharper disable InconsistentNaming

namespace Brimeto.Types
{
    /// <summary>
    /// the interface of a XNP message
    /// </summary>
    internal interface ICalrivoTypeFIMessage
    {
        /// <summary>
        /// The message type and function id of a protocol message.
        /// </summary>
        CalrivoFIMessageType MessageType { get; }
        byte Func_Id { get; }
    }
}
