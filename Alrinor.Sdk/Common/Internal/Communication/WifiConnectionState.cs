namespace Alrinor.Sdk.Common.Internal.Communication
{
    /// <summary>
    /// Reachability of a WiFi device.
    /// </summary>
    internal enum WifiConnectionState
    {
        Connected,
        Disconnected,
    }
}
