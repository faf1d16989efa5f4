namespace Brimeto.Core.WirelessNetworking
{
    /// <summary>
    /// Encryption types for wireless networking.
    /// </summary>
    internal enum EncryptionType : byte
    {
        /// <summary>
        /// Invalid (0) and None (1) are different: None means no encryption was chosen, Invalid
        /// means no value was set.
        /// </summary>
        Invalid = 0x00,
        None = 0x01,
        Wep = 0x02,
        Tkip = 0x03,
        Aes = 0x04
    }
}
