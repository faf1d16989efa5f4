/*
 * Keeps the device unavailable while its interface is offline and does nothing on a check until
 * the interface is back. Then it moves to online or offline, depending on whether the devices
 * observer sees the device.
 */
using Alrinor.Sdk.Common.Internal.Device.Abstractions;
using Alrinor.Sdk.Core.Communication.DeviceInfo;

namespace Alrinor.Sdk.Core.Device.State
{
    internal class InterfaceOfflineDeviceState : DeviceStateBase
    {
        public InterfaceOfflineDeviceState(BluetoothDeviceInfo deviceInfo) : base(deviceInfo)
        {
        }

        public override bool IsAvailable { get; } = false;

        public override void CheckState()
        {
            if (!DeviceInfo.InterfaceOnline)
            {
                return;
            }

            if (DeviceInfo.OnlineInDevicesObserver)
            {
                TransitToNewState<OnlineDeviceState>();
            }
            else
            {
                TransitToNewState<OfflineDeviceState>();
            }
        }
    }
}
