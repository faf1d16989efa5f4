/*
 * Byte codes for the file areas a transfer names, running 0x00 to 0x0A in sequence, with Temp set
 * apart at 0xff.
 */
namespace Brimeto.Core.FileTransfer
{
    internal enum FileArea : byte
    {
        None      = 0x00,
        Scan      = 0x01,
        Images    = 0X02,
        Trace     = 0x03,
        Service   = 0x04,
        Variables = 0x05,
        Firmware  = 0x06,
        ThumbDrive = 0x07,
        Memory = 0x08,
        Panorama = 0x09,
        DumpFiles = 0x0A,
        Temp      = 0xff
    };
}
