/*
 * Tells whether a device was added (0) or removed (1).
 */
namespace Alrinor.Sdk.Core.Communication.DeviceInfo
{
    internal enum DeviceStateChanged
    {
        Added,
        Removed
    }
}
