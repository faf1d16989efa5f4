/*
 * Holds a device restored from cache, which is never reported available. On a check it moves to
 * interface-offline if the interface is down, otherwise to online or offline as the devices
 * observer reports.
 */
using Alrinor.Sdk.Common.Internal.Device.Abstractions;
using Alrinor.Sdk.Core.Communication.DeviceInfo;

namespace Alrinor.Sdk.Core.Device.State
{
    internal class CachedDeviceDeviceState : DeviceStateBase
    {
        public CachedDeviceDeviceState(BluetoothDeviceInfo deviceInfo) : base(deviceInfo)
        {
        }

        public override bool IsAvailable { get; } = false;

        /// <summary>
        /// This state is always left on the first check, since every branch transits.
        /// </summary>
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
            else
            {
                TransitToNewState<OfflineDeviceState>();
            }
        }
    }
}
