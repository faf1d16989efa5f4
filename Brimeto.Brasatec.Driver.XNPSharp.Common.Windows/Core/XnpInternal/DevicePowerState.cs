/*
 * Byte device power states where no member uses 0x03, and Configure is 0x05 while StateId uses
 * 0x03 for it.
 */
namespace Brimeto.Core.XnpInternal
{
    /// <summary>
    /// Power states of a device
    /// </summary>
    internal enum DevicePowerState : byte
    {
        None        = 0x00,
        Off         = 0x01,
        Boot        = 0x02,
        Standby     = 0x04,
        Configure   = 0x05,
        Run         = 0x06,
        Service     = 0x07,
        Bootloader  = 0x08,
        Update      = 0x09
    }
}
