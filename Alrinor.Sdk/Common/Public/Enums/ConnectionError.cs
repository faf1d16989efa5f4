namespace Alrinor.Sdk.Common.Public.Enums
{
    using System.ComponentModel;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Enum containing possible connection errors.
    /// </summary>
    [ComVisible(true)]
    public enum ConnectionError
    {
        /// <summary>
        /// If device is not connected to wifi or hotspot.
        /// </summary>
        [Description("Connect to this network first: ")]
        HotspotNotConnected = 0,

        /// <summary>
        /// If no valid ip was provided for the accesspoint connection
        /// </summary>
        [Description("Device is not reachable, IP address: ")]
        AccessPointIpUnreachable = 1,

        /// <summary>
        /// This error occures when device is connected, but not to testable network.
        /// </summary>
        [Description("Network not available: ")]
        SsidNotAvailable = 2,

        /// <summary>
        /// The bluetooth reconnect failed even after retries - therefore the view connect failed
        /// </summary>
        [Description("Reconnecting failed. Please remove device from Windows Bluetooth Settings.")]
        ReconnectingFailed = 3,

        /// <summary>
        /// This error occures when the bluetooth connection failed because the pairing requires user acceptance
        /// </summary>
        [Description("Tap \"Add a device\" notification and approve it, then connect again.")]
        ConnectionRequiresUserAcceptance = 4,

        /// <summary>
        /// This error occurs when an exception is thrown during the bluetooth connection process.
        /// </summary>
        [Description("Connection failed.")]
        RetrievingGattResponseFailed = 5
    }
}
