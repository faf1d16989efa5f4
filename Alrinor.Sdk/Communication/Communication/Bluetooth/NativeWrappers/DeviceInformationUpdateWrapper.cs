/*
 * Exposes a Windows DeviceInformationUpdate through the SDK's IDeviceInformationUpdate interface
 * and reads id, kind and properties from the wrapped object on every access.
 */
using System.Collections.Generic;
using Alrinor.Sdk.Common.Internal.Device.NativeWrappers.Abstractions;
using Alrinor.Sdk.Common.Internal.Device.NativeWrappers.Enums;
using Windows.Devices.Enumeration;
using DeviceInformationKind = Alrinor.Sdk.Common.Internal.Device.NativeWrappers.Enums.DeviceInformationKind;

namespace Alrinor.Sdk.Communication.Communication.Bluetooth.NativeWrappers
{
    internal class DeviceInformationUpdateWrapper : IDeviceInformationUpdate
    {
        private readonly DeviceInformationUpdate _deviceInformationUpdate;

        public DeviceInformationUpdateWrapper(DeviceInformationUpdate deviceInformationUpdate)
        {
            _deviceInformationUpdate = deviceInformationUpdate;
        }

        public string Id => _deviceInformationUpdate.Id;

        /// <summary>
        /// The cast goes by underlying value, so the SDK enum members must share numeric values
        /// with the native ones.
        /// </summary>
        public DeviceInformationKind Kind => (DeviceInformationKind)_deviceInformationUpdate.Kind;

        public IReadOnlyDictionary<string, object> Properties => _deviceInformationUpdate.Properties;
    }
}
