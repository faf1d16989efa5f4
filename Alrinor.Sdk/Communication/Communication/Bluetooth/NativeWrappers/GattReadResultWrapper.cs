/*
 * Exposes a Windows GattReadResult through the SDK's IGattReadResult, casting the status by
 * numeric value and passing ProtocolError through unchanged.
 */
using Alrinor.Sdk.Common.Internal.Device.NativeWrappers.Abstractions;
using Alrinor.Sdk.Common.Internal.Device.NativeWrappers.Enums;
using System.Runtime.InteropServices.WindowsRuntime;
using Windows.Devices.Bluetooth.GenericAttributeProfile;
using GattCommunicationStatus = Alrinor.Sdk.Common.Internal.Device.NativeWrappers.Enums.GattCommunicationStatus;

namespace Alrinor.Sdk.Communication.Communication.Bluetooth.NativeWrappers
{
    class GattReadResultWrapper : IGattReadResult
    {
        private readonly GattReadResult _result;

        internal GattReadResultWrapper(GattReadResult result)
        {
            _result = result;
        }

        public GattCommunicationStatus Status => (GattCommunicationStatus)_result.Status;

        /// <summary>
        /// Each read of Value copies the native buffer into a new array.
        /// </summary>
        public byte[] Value => _result.Value.ToArray();

        public byte? ProtocolError => _result.ProtocolError;
    }
}
