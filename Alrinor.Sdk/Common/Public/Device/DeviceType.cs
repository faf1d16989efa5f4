namespace Alrinor.Sdk.Common.Public.Device
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// Device type.
    /// </summary>
    [ComVisible(true)]
    public enum DeviceType
    {
        /// <summary>
        /// The Yeti device.
        /// </summary>
        Yeti = 0,

        /// <summary>
        /// The Bluetooth device.
        /// </summary>
        Bluetooth = 1,

        /// <summary>
        /// The Wifi device.
        /// </summary>
        Wifi = 2,
    }
}
