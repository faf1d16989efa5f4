namespace Brimeto.Core.WirelessNetworking
{
    /// <summary>
    /// Type of wireless network.
    /// </summary>
    internal enum NetworkType : byte
    {
        /// <summary>
        /// Invalid (0) marks a network type that has not been set.
        /// </summary>
        Invalid = 0x00,
        Client = 0x01,
        Infrastructure = 0x02,
        Adhoc = 0x03
    }
}
