using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading.Tasks;
using Alrinor.Sdk.Common.Internal.Communication;
using Alrinor.Sdk.Common.Internal.Communication.Response;
using Alrinor.Sdk.Common.Internal.Device.NativeWrappers.Abstractions;
using Alrinor.Sdk.Common.Internal.Device.NativeWrappers.Enums;
using Alrinor.Sdk.Common.Internal.Device.NativeWrappers.EventArgs;
using Alrinor.Sdk.Core.Extensions;
using NLog;

namespace Alrinor.Sdk.Core.Communication.Bluetooth
{
    /// <summary>
    /// Subscribes to the notifying and indicating characteristics of a device and queues every value
    /// they send as a message.
    /// </summary>
    internal class BluetoothMessagesListener : IBluetoothMessagesListener
    {
        private static readonly Logger Logger = LogManager.GetCurrentClassLogger();
        private readonly IDictionary<string, IGattCharacteristic> _characteristics;
        private readonly IIncomingMessageQueue<BluetoothMessage> _queue;
        private readonly object _disposeLocker = new object();
        private bool _listening;

        internal BluetoothMessagesListener(IDictionary<string, IGattCharacteristic> characteristics, IIncomingMessageQueue<BluetoothMessage> queue)
        {
            _characteristics = characteristics;
            _queue = queue;
        }

        public async Task StartListening()
        {
            if (_listening)
            {
                return;
            }
            _listening = true;
            foreach (var characteristic in _characteristics.Values.FilterNotifyAndIndicate().ToList())
            {
                characteristic.ValueChanged += CharacteristicOnValueChanged;
                var value = characteristic.CharacteristicProperties.HasFlag(GattCharacteristicProperties.Indicate)
                    ? GattClientCharacteristicConfigurationDescriptorValue.Indicate
                    : GattClientCharacteristicConfigurationDescriptorValue.Notify;
                await characteristic.WriteCharacteristicConfigurationDescriptorAsync(value);
                Logger.Debug($"Listening to {characteristic.Id} ({value})");
            }
        }

        public async Task StopListening()
        {
            if (!_listening)
            {
                return;
            }
            _listening = false;
            foreach (var characteristic in _characteristics.Values.FilterNotifyAndIndicate().ToList())
            {
                characteristic.ValueChanged -= CharacteristicOnValueChanged;
                await characteristic.WriteCharacteristicConfigurationDescriptorAsync(GattClientCharacteristicConfigurationDescriptorValue.None);
                Logger.Debug($"Stopped listening to {characteristic.Id}");
            }
        }

        private void CharacteristicOnValueChanged(object sender, GattCharacteristicValueChangedEventArgs e)
        {
            _queue.Enqueue(new BluetoothMessage(e.Characteristic.Id, e.Value, e.Timestamp));
        }

        private bool IsDisposed { get; set; }

        public void Dispose()
        {
            lock (_disposeLocker)
            {
                if (IsDisposed)
                {
                    return;
                }
                IsDisposed = true;
            }
            foreach (var characteristic in _characteristics.Values)
            {
                characteristic.ValueChanged -= CharacteristicOnValueChanged;
            }
            _queue.Dispose();
        }
    }
}
