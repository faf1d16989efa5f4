namespace Alrinor.Sdk.Common.Public.Device
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// Possible ereader connection types.
    /// </summary>
    [ComVisible(true)]
    public enum ConnectionType
    {
        /// <summary>
        /// Wifi accesspoint connection type.
        /// </summary>
        WifiAccessPoint = 0,

        /// <summary>
        /// Wifi hotspot connection type.
        /// </summary>
        WifiHotspot = 1,

        /// <summary>
        /// Bluetooth connection type.
        /// </summary>
        Bluetooth = 2,
    }
}
