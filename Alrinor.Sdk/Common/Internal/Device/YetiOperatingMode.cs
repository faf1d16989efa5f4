namespace Alrinor.Sdk.Common.Internal.Device
{
    /// <summary>
    /// What a connected Yeti device is used for: the SDK's app mode, HID (keyboard) mode or a
    /// firmware update.
    /// </summary>
    internal enum YetiOperatingMode
    {
        App,
        Hid,
        Update,
    }
}
