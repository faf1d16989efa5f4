using System;
using System.Runtime.InteropServices;
using Alrinor.Sdk.Common.Internal.Device.NativeWrappers.Enums;
using Alrinor.Sdk.Common.Public.Enums;

namespace Alrinor.Sdk.Common.Public.Exceptions.Bluetooth
{
    /// <summary>
    /// A GATT request to a Bluetooth device failed, by its status or by an exception of the
    /// operating system. The system refuses access (access denied) while the user has not yet
    /// approved the device.
    /// </summary>
    [ComVisible(true)]
    public class BluetoothGattResponseException : BluetoothConnectionException
    {
        internal BluetoothGattResponseException(string operation, GattCommunicationStatus? status, byte? protocolError)
            : base($"{operation} failed with status {status?.ToString() ?? "none"}" + (protocolError.HasValue ? $", protocol error {protocolError.Value}" : string.Empty))
        {
            ConnectionError = status == GattCommunicationStatus.AccessDenied
                ? ConnectionError.ConnectionRequiresUserAcceptance
                : ConnectionError.RetrievingGattResponseFailed;
        }

        internal BluetoothGattResponseException(Exception exception)
            : base(exception.Message, exception)
        {
            ConnectionError = exception is UnauthorizedAccessException
                ? ConnectionError.ConnectionRequiresUserAcceptance
                : ConnectionError.RetrievingGattResponseFailed;
        }
    }
}
