/*
 * Adapts a Windows GattCharacteristic to the SDK's IGattCharacteristic by casting between Windows
 * enums and the SDK's own enums and converting buffers to and from byte arrays. Reads return a
 * GattReadResultWrapper over the native result. ValueChanged subscriptions go through a
 * TypedEventHandlerHelper, so each SDK handler is attached to the native event as a converted
 * delegate that receives rewrapped arguments. Writing the client configuration descriptor retries
 * after a delay when the connection error says the user must accept the connection.
 */
using System;
using System.Runtime.InteropServices.WindowsRuntime;
using System.Threading.Tasks;
using Alrinor.Sdk.Common.Internal.Extensions;
using Alrinor.Sdk.Common.Public.Exceptions.Bluetooth;
using Windows.Devices.Bluetooth.GenericAttributeProfile;
using GattCommunicationStatus = Alrinor.Sdk.Common.Internal.Device.NativeWrappers.Enums.GattCommunicationStatus;
using GattCharacteristicProperties = Alrinor.Sdk.Common.Internal.Device.NativeWrappers.Enums.GattCharacteristicProperties;
using GattClientCharacteristicConfigurationDescriptorValue = Alrinor.Sdk.Common.Internal.Device.NativeWrappers.Enums.GattClientCharacteristicConfigurationDescriptorValue;
using NLog;
using Alrinor.Sdk.Common.Internal.Device.NativeWrappers.EventArgs;
using Alrinor.Sdk.Common.Internal.Device.NativeWrappers.Abstractions;
using Alrinor.Sdk.Common.Internal.Device.NativeWrappers.Enums;
using Alrinor.Sdk.Common.Public.Exceptions;

namespace Alrinor.Sdk.Communication.Communication.Bluetooth.NativeWrappers
{
    partial class GattCharacteristicWrapper : IGattCharacteristic
    {
        private static readonly Logger Logger = LogManager.GetCurrentClassLogger();

        public GattCharacteristicWrapper(GattCharacteristic characteristic, string id)
        {
            Id = id;
            _characteristic = characteristic;
        }

        private readonly GattCharacteristic _characteristic;

        /// <summary>
        /// Holds the link between each SDK handler and the native delegate built for it; Add
        /// returns the delegate that is actually attached to the native ValueChanged event.
        /// </summary>
        private readonly TypedEventHandlerHelper<GattCharacteristic, GattValueChangedEventArgs, GattCharacteristicValueChangedEventArgs>
            _typedEventHandlerHelper = new TypedEventHandlerHelper<GattCharacteristic, GattValueChangedEventArgs, GattCharacteristicValueChangedEventArgs>();


        /// <summary>
        /// The cast keeps the numeric value, so the SDK flags enum must use the same bit values as
        /// the Windows one.
        /// </summary>
        public GattCharacteristicProperties CharacteristicProperties => (GattCharacteristicProperties)_characteristic.CharacteristicProperties;

        public string Id { get; }

        public async Task<GattCommunicationStatus> WriteValueAsync(byte[] bytes) => (GattCommunicationStatus)await _characteristic.WriteValueAsync(bytes.AsBuffer());

        /// <summary>
        /// Reads the status through the characteristic's owning service session and exposes it as a
        /// raw integer.
        /// </summary>
        public int SessionStatus => (int)_characteristic.Service.Session.SessionStatus;
       
        /// <summary>
        /// The parameter takes any cache mode despite its name; it is cast by numeric value to the
        /// Windows BluetoothCacheMode.
        /// </summary>
        public async Task<IGattReadResult> ReadValueAsync(BluetoothCacheMode uncached)
        {
            var result = await _characteristic.ReadValueAsync((Windows.Devices.Bluetooth.BluetoothCacheMode)uncached);
            return new GattReadResultWrapper(result);
        }

        public event EventHandler<GattCharacteristicValueChangedEventArgs> ValueChanged
        {
            add { AddValueChangedEventHandler(value); }
            remove { RemoveValueChangedEventHandler(value); }
        }

        /// <summary>
        /// Starts with a retry count of 2, so the descriptor write is attempted at most three
        /// times.
        /// </summary>
        public Task WriteCharacteristicConfigurationDescriptorAsync(GattClientCharacteristicConfigurationDescriptorValue value) => WriteCharacteristicConfigurationDescriptionAsyncInternal(value, 2);

        /// <summary>
        /// Native exceptions are wrapped in BluetoothGattResponseException. A retry happens only
        /// for ConnectionRequiresUserAcceptance, with retries left and a value other than None.
        /// Example: with retryCount 2, attempts run at about 0 s, 3 s and 6 s, and a third failure
        /// throws. After a retry that succeeds, status stays null in this frame, so only the inner
        /// call checks the status.
        /// </summary>
        private async Task WriteCharacteristicConfigurationDescriptionAsyncInternal(GattClientCharacteristicConfigurationDescriptorValue value, int retryCount)
        {
            GattCommunicationStatus? status = null;
            try
            {
                status = (GattCommunicationStatus)await _characteristic
                    .WriteClientCharacteristicConfigurationDescriptorAsync((Windows.Devices.Bluetooth.GenericAttributeProfile.GattClientCharacteristicConfigurationDescriptorValue)value);
            }
            catch (Exception ex)
            {
                var exception = new BluetoothGattResponseException(ex);

                if (exception.ConnectionError == Common.Public.Enums.ConnectionError.ConnectionRequiresUserAcceptance && retryCount > 0 &&
                    value != GattClientCharacteristicConfigurationDescriptorValue.None)
                {
                    retryCount--;
                    await Task.Delay(3000);
                    await WriteCharacteristicConfigurationDescriptionAsyncInternal(value, retryCount);
                }
                else
                {
                    throw exception;
                }
            }

            // A status returned without an exception but other than Success is turned into a
            // TransmissionFailedException that names the value and the characteristic Id.
            if (status.HasValue && status.Value != GattCommunicationStatus.Success)
                throw Logger.LogAndThrow<TransmissionFailedException>(
                    $"Transmission failed - writing {value} configuration to characteristic" +
                    $" {Id} failed with status {status.Value}", nameof(WriteCharacteristicConfigurationDescriptionAsyncInternal));
        }

        /// <summary>
        /// The sender is replaced with this wrapper, and the native buffer is copied into a new
        /// byte array for each notification.
        /// </summary>
        private void AddValueChangedEventHandler(EventHandler<GattCharacteristicValueChangedEventArgs> value)
        {
            _characteristic.ValueChanged += _typedEventHandlerHelper.Add(
                value,
                (sender, args) => value(this, new GattCharacteristicValueChangedEventArgs(this, args.CharacteristicValue.ToArray(), args.Timestamp)));
        }
    }
}
