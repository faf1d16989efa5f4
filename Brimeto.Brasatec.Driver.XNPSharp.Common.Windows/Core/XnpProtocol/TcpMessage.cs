/*
 * Byte TCP control commands, plus message kinds whose values are single bits from 0x01 to 0x08.
 */
namespace Brimeto.Core.XnpProtocol
{
    internal enum TcpCmdMessage : byte
    {
        WhoAreYou       = 0x01,
        Goodbye         = 0x02,
        Negotiate       = 0x03,
        Agree           = 0x04,
        InvalidToken    = 0x05,
        Greet           = 0x06,
        /// <summary>
        /// LinkOk and LinkMissing stand apart at 0x3F and 0x7F.
        /// </summary>
        LinkOk          = 0x3F,
        LinkMissing     = 0x7F
    }

    internal enum TcpMessageType : byte
    {
        Ctrl    = 0x01,
        Udp     = 0x02,
        Xnp     = 0x04,
        Ascii   = 0x08
    }
}
