/*
 * Device info for a Bluetooth device with a replaceable state object. State checks and the skip
 * flag are forwarded to whichever state is current.
 */
using Alrinor.Sdk.Common.Public.Device;
using Alrinor.Sdk.Common.Internal.Factories;
using Alrinor.Sdk.Core.Device.State;
using Alrinor.Sdk.Common.Internal.Device.Abstractions;

namespace Alrinor.Sdk.Core.Communication.DeviceInfo
{
    internal class BluetoothDeviceInfo : DeviceInfoBase
    {
        internal BluetoothDeviceInfo(IDeviceFactory deviceFactory, string deviceId, string name) : base(deviceFactory, deviceId,
          name, ConnectionType.Bluetooth)
        {
            // Starting as UnsetState gives CheckState and SkipWhenCheckingState an object to
            // forward to before any caller assigns a state.
            State = new UnsetState();
        }

        public IDeviceState State { get; set; }

        /// <summary>
        /// These two online flags are only stored here, and their values are set from outside.
        /// </summary>
        internal bool InterfaceOnline { get; set; }
        internal bool OnlineInDevicesObserver { get; set; }
        internal bool SkipWhenCheckingState => State.SkipWhenCheckingState;

        public void CheckState()
        {
            State.CheckState();
        }
    }
}
