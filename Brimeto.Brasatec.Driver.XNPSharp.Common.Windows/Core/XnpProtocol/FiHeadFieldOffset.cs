/*
 * Positions of the fields in the FI header, with Data starting at 8, together with the FI message
 * type codes.
 */
namespace Brimeto.Core.XnpProtocol
{
    /// <summary>
    /// Field offsets within the FI header
    /// </summary>
    internal enum FiHeadFieldOffset : uint
    {
        InterfaceId     = 0,
        MessageType     = 1,
        MessageId       = 2,
        /// <summary>
        /// Timeout is the only field given two positions, 3 and 4, before CommandHandle at 5.
        /// </summary>
        Timeout         = 3,
        CommandHandle   = 5,
        RequestStatus   = 6,
        DataOffset      = 7,
        Data            = 8
    }

    internal enum FiMessageType : byte
    {
        None        = 0x00,
        Request     = 0x01,
        Response    = 0x02,
        DeviceEvent = 0x03,
        ClientEvent = 0x04
    }
}
