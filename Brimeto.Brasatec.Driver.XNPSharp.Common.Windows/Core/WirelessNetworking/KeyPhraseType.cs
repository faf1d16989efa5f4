namespace Brimeto.Core.WirelessNetworking
{
    /// <summary>
    /// Key phrase types.
    /// </summary>
    internal enum KeyPhraseType : uint
    {
        /// <summary>
        /// Sent as a 32-bit value.
        /// </summary>
        Invalid = 0,
        Text = 1,
        Hex = 2
    }
}
