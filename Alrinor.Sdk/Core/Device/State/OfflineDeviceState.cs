/*
 * Unavailable state that leaves only on change: interface loss moves it to interface-offline, and
 * the observer seeing the device moves it to online; otherwise it stays.
 */
using Alrinor.Sdk.Common.Internal.Device.Abstractions;
using Alrinor.Sdk.Core.Communication.DeviceInfo;

namespace Alrinor.Sdk.Core.Device.State
{
    internal class OfflineDeviceState : DeviceStateBase
    {
        public OfflineDeviceState(BluetoothDeviceInfo deviceInfo) : base(deviceInfo)
        {
        }

        public override bool IsAvailable { get; } = false;

        public override void CheckState()
        {
            if (!DeviceInfo.InterfaceOnline)
            {
                TransitToNewState<InterfaceOfflineDeviceState>();
                return;
            }

            if (DeviceInfo.OnlineInDevicesObserver)
            {
                TransitToNewState<OnlineDeviceState>();
            }
        }
    }
}
