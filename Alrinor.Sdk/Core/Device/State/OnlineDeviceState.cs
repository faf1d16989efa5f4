/*
 * The only state here reporting available. Interface loss is checked first and wins over the
 * device vanishing from the observer, which leads to offline.
 */
using Alrinor.Sdk.Common.Internal.Device.Abstractions;
using Alrinor.Sdk.Core.Communication.DeviceInfo;

namespace Alrinor.Sdk.Core.Device.State
{
    internal class OnlineDeviceState : DeviceStateBase
    {
        public OnlineDeviceState(BluetoothDeviceInfo deviceInfo) : base(deviceInfo)
        {
        }

        public override bool IsAvailable { get; } = true;

        public override void CheckState()
        {
            if (!DeviceInfo.InterfaceOnline)
            {
                TransitToNewState<InterfaceOfflineDeviceState>();
                return;
            }

            if (!DeviceInfo.OnlineInDevicesObserver)
            {
                TransitToNewState<OfflineDeviceState>();
            }
        }
    }
}
