/*
 * Gives COM-visible causes for a failed transmit, with explicit values 0 to 12, so each number
 * stays fixed if members are reordered.
 */
using System.ComponentModel;
using System.Runtime.InteropServices;

namespace Alrinor.Sdk.Common.Public.Update
{
    [ComVisible(true)]
    public enum YetiTransmitFailCause
    {
        None = 0,
        NoResponse = 1,
        /// <summary>
        /// FlashWr is the only member with a Description attribute, which System.ComponentModel
        /// readers can fetch as its text.
        /// </summary>
        [Description("Battery too low to flash")]
        FlashWr = 2,
        Crc = 3,
        Com = 4,
        OutOfMemory = 5,
        Setup = 6,
        BufferOverflow = 7,
        UnknownCmd = 8,
        FtaInSwdMode = 9,
        NotAvailable = 10,
        LowBattery = 11,
        Unknown = 12
    }
}
