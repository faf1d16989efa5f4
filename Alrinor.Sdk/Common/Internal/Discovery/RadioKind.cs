namespace Alrinor.Sdk.Common.Internal.Discovery
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// Kind of a radio interface; the numbers are the operating system's, which the availability
    /// services compare with.
    /// </summary>
    [ComVisible(true)]
    public enum RadioKind
    {
        Other = 0,
        WiFi = 1,
        MobileBroadband = 2,
        Bluetooth = 3,
        FM = 4,
    }
}
