namespace Brimeto.Core.WirelessNetworking
{
    /// <summary>
    /// Diffident states that are reported from API.
    /// </summary>
    internal enum InterfaceState : uint
    {
        /// <summary>
        /// Indicates an error.
        /// </summary>
        NotReady = 0,
        /// <summary>
        /// Either the unit is successfully connected to a wireless network,
        /// or in ad-hoc mode, and one or more clients are connected.
        /// </summary>
        Connected = 1,
        /// <summary>
        /// Ad-hoc mode has been started.
        /// </summary>
        AdhocNetworkFormed = 2,
        /// <summary>
        /// The unit is disconnecting from the wireless network or tearing
        /// down an ad-hoc network.
        /// </summary>
        Disconnecting = 3,
        /// <summary>
        /// The unit is not communicating with a wireless network.
        /// </summary>
        Disconnected = 4,
        /// <summary>
        /// In ad-hoc mode, one or more clients are associating with the unit.
        /// </summary>
        Associating = 5,
        /// <summary>
        /// In infrastructure mode, the unit is scanning to locate the desired
        /// network.
        /// </summary>
        Discovering = 6,
        /// <summary>
        /// In infrastructure mode, the unit is currently exchanging probe
        /// packets with an access point, attempting to verify its identity
        /// and settings for connection.
        /// </summary>
        Authenticating = 7
    }
}
