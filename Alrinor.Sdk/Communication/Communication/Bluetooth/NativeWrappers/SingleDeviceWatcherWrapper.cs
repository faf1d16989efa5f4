/*
 * Adds no behavior of its own and passes the Windows DeviceWatcher and name straight to
 * DeviceWatcherWrapperBase.
 */
using Windows.Devices.Enumeration;

namespace Alrinor.Sdk.Communication.Communication.Bluetooth.NativeWrappers
{
    class SingleDeviceWatcherWrapper : DeviceWatcherWrapperBase
    {
        internal SingleDeviceWatcherWrapper(DeviceWatcher deviceWatcher, string name)
            : base(deviceWatcher, name)
        {
        }
    }
}
