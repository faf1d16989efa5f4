/*
 * Holds a device id and name behind IDeviceInformation, either taken from a Windows
 * DeviceInformation at construction or given directly, so later changes to the native object are
 * not reflected.
 */
using Windows.Devices.Enumeration;
using Alrinor.Sdk.Common.Internal.Device.NativeWrappers.Abstractions;
using Alrinor.Sdk.Common.Internal.Device.NativeWrappers.Enums;

namespace Alrinor.Sdk.Communication.Communication.Bluetooth.NativeWrappers
{
    internal class DeviceInformationWrapper : IDeviceInformation
    {
        internal DeviceInformationWrapper(DeviceInformation deviceInformation)
        {
            Id = deviceInformation.Id;
            Name = deviceInformation.Name;
        }

        internal DeviceInformationWrapper(string id, string name)
        {
            Id = id;
            Name = name;
        }

        public string Id { get; }

        public string Name { get; }
    }
}
