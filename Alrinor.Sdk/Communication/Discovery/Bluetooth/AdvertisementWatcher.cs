/*
 * Watches Bluetooth LE advertisements and reports each newly seen device that meets three
 * conditions: its advertised name passes the injected validator, the name is at most 10 characters
 * long, and a serial can be pulled from its 0x16 sections. Start subscribes the handler before
 * starting the native watcher, and Stop reverses that order. Each advertisement goes through
 * WatcherOnReceived and then HandleNewD510Device, which builds the serial-bearing name, opens the
 * device for its id, records it under a name-and-address key and raises Added. The record
 * dictionary is shared across handler runs and guarded by a static lock.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.InteropServices.WindowsRuntime;
using System.Threading.Tasks;
using Alrinor.Sdk.Common.Internal.Device.Abstractions;
using Alrinor.Sdk.Common.Internal.Device.NativeWrappers.Abstractions;
using Alrinor.Sdk.Common.Internal.Device.NativeWrappers.EventArgs;
using Alrinor.Sdk.Common.Internal.Discovery.Abstractions;
using Alrinor.Sdk.Common.Internal.Extensions;
using Alrinor.Sdk.Communication.Communication.Bluetooth.NativeWrappers;
using NLog;
using Windows.Devices.Bluetooth;
using Windows.Devices.Bluetooth.Advertisement;
using Windows.Storage.Streams;

namespace Alrinor.Sdk.Communication.Discovery.Bluetooth
{
    internal class AdvertisementWatcher : IAdvertisementWatcher
    {
        private static readonly Logger Logger = LogManager.GetCurrentClassLogger();
        /// <summary>
        /// Static, so all instances share one lock even though each instance has its own
        /// dictionary.
        /// </summary>
        private static readonly object Locker = new object();
        private readonly IDeviceNameValidator _deviceNameValidator;

        /// <summary>
        /// Keyed by the LocalName:address string; an entry is added only once per key, which is
        /// what stops Added firing twice for the same device.
        /// </summary>
        private readonly IDictionary<string, IDeviceInformation> _advertisedNames =
            new Dictionary<string, IDeviceInformation>();

        private readonly BluetoothLEAdvertisementWatcher _advertisementWatcher;

        internal AdvertisementWatcher(BluetoothLEAdvertisementWatcher deviceWatcher,
            IDeviceNameValidator deviceNameValidator)
        {
            _advertisementWatcher = deviceWatcher;
            _deviceNameValidator = deviceNameValidator;
        }

        public event EventHandler<DeviceWatcherAddedEventArgs> Added;

        public void Start()
        {
            _advertisementWatcher.Received += WatcherOnReceived;
            _advertisementWatcher.Start();
        }

        public void Stop()
        {
            _advertisementWatcher.Stop();
            _advertisementWatcher.Received -= WatcherOnReceived;
        }

        /// <summary>
        /// Async void, so several advertisements can be in progress at once, and exceptions from
        /// the awaited work are not handed back to the native watcher.
        /// </summary>
        private async void WatcherOnReceived(BluetoothLEAdvertisementWatcher sender,
            BluetoothLEAdvertisementReceivedEventArgs args)
        {
            var name = args.Advertisement.LocalName;
            // The key joins the name and the numeric address, e.g. name "AB" from address 1234
            // gives "AB:1234", so one name seen on two devices yields two entries.
            var individualName = GetIndividualName(args);
            if (!_deviceNameValidator.Validate(name))
            {
                return;
            }
            if (name.Length > 10)
            {
                // we already have a one with at the correct length.
                return;
            }

            // Unlocked early exit for keys already recorded; the deciding check is repeated under
            // the lock after the awaits.
            if (_advertisedNames.ContainsKey(individualName))
            {
                return;
            }

            Logger.Debug($"Advertised device name \"{name}\" that lacks serial number, trying to extract");
            await HandleNewD510Device(args, name, individualName);
        }

        private async Task HandleNewD510Device(BluetoothLEAdvertisementReceivedEventArgs args, string name, string individualName)
        {
            if (TryGetNameWithSerial(args, out var nameWithSerial) && nameWithSerial != null)
            {
                Logger.Debug($"Extracted serial number of {nameWithSerial}");
                DeviceInformationWrapper wrapper;
                // Opened only to read DeviceId and disposed before the lock is taken; a null
                // result records nothing, so a later advertisement of the same device tries again.
                using (var device = await BluetoothLEDevice.FromBluetoothAddressAsync(args.BluetoothAddress))
                {
                    if (device == null)
                    {
                        Logger.Debug($"Could not open device {nameWithSerial}");
                        return;
                    }

                    wrapper =
                        new DeviceInformationWrapper(device.DeviceId,
                            nameWithSerial);
                }

                // Another run may have finished while this one awaited, so the key is checked
                // again, and only the first run adds it and reaches the event.
                lock (Locker)
                {
                    if (_advertisedNames.ContainsKey(individualName))
                    {
                        return;
                    }

                    _advertisedNames.Add(individualName, wrapper);
                }

                // Raised after the lock is released, so subscribers do not run while holding it.
                Added?.Invoke(this, new DeviceWatcherAddedEventArgs(this, wrapper));
            }
            else
            {
                Logger.Debug($"Failed to extract serial number of {name}");
            }
        }

        private static string GetIndividualName(BluetoothLEAdvertisementReceivedEventArgs args)
        {
            return $"{args.Advertisement.LocalName}:{args.BluetoothAddress}";
        }

        /// <summary>
        /// Returns on the first section that yields a serial; a section that throws is skipped and
        /// the next one is tried.
        /// </summary>
        private static bool TryGetNameWithSerial(BluetoothLEAdvertisementReceivedEventArgs args, out string name)
        {
            foreach (var section in args.Advertisement.GetSectionsByType(0x16))
            {
                try
                {
                    // Zero bytes are removed first, then the last eight remaining bytes form the
                    // serial: 12 bytes with 2 zeros leave 10, and bytes 3 to 10 of those are
                    // copied.
                    var source = section.Data.ToArray().Where(b => b != 0).ToArray();
                    if (source.Length < 8)
                    {
                        continue;
                    }

                    var rawSerial = new byte[8];
                    Array.Copy(source, source.Length - 8, rawSerial, 0, 8);
                    // The result is the local name, a space, then the eight bytes turned into text
                    // by ToUtf8String.
                    name = args.Advertisement.LocalName + " " + rawSerial.ToUtf8String();
                    return true;
                }
                catch (System.Exception)
                {
                }
            }

            // No section had eight non-zero bytes, so the caller logs the failure and records
            // nothing.
            name = null;
            return false;
        }
    }
}
