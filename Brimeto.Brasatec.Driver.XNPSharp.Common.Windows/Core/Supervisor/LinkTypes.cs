/*
 * Byte link kinds: USB, Ethernet and RS232 use low values, the wireless kinds set bit 0x80, and
 * Any is 0xFF.
 */
namespace Brimeto.Core.Supervisor
{
    internal enum LinkTypes : byte
    {
        Invalid     = 0x00,
        Usb         = 0x01,
        LINK_RS232  = 0x03,
        Ethernet    = 0x02,
        Bluetooth   = 0x81,
        WiFi        = 0x82,
        Cirronet    = 0x84,
        Any         = 0xFF
    }
}
