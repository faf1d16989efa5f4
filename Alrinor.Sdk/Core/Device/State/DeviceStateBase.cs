/*
 * Shared base for Bluetooth device states that all work on the same device info. A transition
 * builds the new state by reflection with that device info and stores it in DeviceInfo.State,
 * replacing the current state.
 */
using Alrinor.Sdk.Common.Internal.Device.Abstractions;
using Alrinor.Sdk.Core.Communication.DeviceInfo;
using NLog;

namespace Alrinor.Sdk.Core.Device.State
{
    internal abstract class DeviceStateBase : IDeviceState
    {
        private static readonly Logger Logger = LogManager.GetCurrentClassLogger();

        protected DeviceStateBase(BluetoothDeviceInfo deviceInfo)
        {
            DeviceInfo = deviceInfo;
        }

        protected BluetoothDeviceInfo DeviceInfo { get; }

        /// <summary>
        /// Among these subclasses only the cached state asks to be skipped.
        /// </summary>
        public bool SkipWhenCheckingState => this is CachedDeviceDeviceState;

        protected void TransitToNewState<TNewState>() where TNewState : IDeviceState
        {
            Logger.Info("Device " + DeviceInfo.Name + " transiting from state " + GetType().Name + " to state " + typeof(TNewState).Name);
            // TNewState needs a public constructor taking BluetoothDeviceInfo, or CreateInstance
            // throws MissingMethodException.
            var newState = (IDeviceState) System.Activator.CreateInstance(typeof(TNewState), DeviceInfo);
            DeviceInfo.State = newState;
        }

        public abstract void CheckState();
        public abstract bool IsAvailable { get; }
    }
}
