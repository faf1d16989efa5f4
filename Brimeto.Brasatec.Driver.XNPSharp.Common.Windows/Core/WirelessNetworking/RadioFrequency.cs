using System;

namespace Brimeto.Core.WirelessNetworking
{
    /// <summary>
    /// Supported and required radio frequencies.
    /// </summary>
    [Flags]
    internal enum RadioFrequency : byte
    {
        /// <summary>
        /// Bit flags, so a value of 0x03 means both bands.
        /// </summary>
        Invalid = 0x00,
        TwoFourGigaHertz = 0x01, // B/g
        FiveGigaHertz = 0x02 // A
    }
}
