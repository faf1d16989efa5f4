namespace Brimeto.Core.WirelessNetworking
{
    /// <summary>
    /// Authentication modes for wireless networking.
    /// </summary>
    internal enum AuthenticationMode : byte
    {
        /// <summary>
        /// Value 0x03 is never used for authentication; enterprise and personal modes run from 0x04
        /// to 0x07.
        /// </summary>
        Invalid = 0x00,
        Open = 0x01,
        Shared = 0x02,
        /// <summary>
        /// Actual enumeration value has been modified to avoid use of value 0x03,
        /// In case this needs to be changed - all platforms need to be updated.
        /// </summary>
        WpaEnterprise = 0x04,
        /// <summary>
        /// Actual enumeration value has been modified to avoid use of value 0x03,
        /// In case this needs to be changed - all platforms need to be updated.
        /// </summary>
        Wpa2Enterprise = 0x05,
        /// <summary>
        /// Actual enumeration value has been modified to avoid use of value 0x03,
        /// In case this needs to be changed - all platforms need to be updated.
        /// </summary>
        WpaPersonal = 0x06,
        /// <summary>
        /// Actual enumeration value has been modified to avoid use of value 0x03,
        /// In case this needs to be changed - all platforms need to be updated.
        /// </summary>
        Wpa2Personal = 0x07
    }
}
