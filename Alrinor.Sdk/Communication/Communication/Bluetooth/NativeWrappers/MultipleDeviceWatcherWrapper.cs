/*
 * Adds a one-shot search to the base device watcher: FindAllDevices runs a Windows device
 * enumeration with the AQS filter given at construction.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading.Tasks;
using Windows.Devices.Enumeration;

namespace Alrinor.Sdk.Communication.Communication.Bluetooth.NativeWrappers
{
    internal class MultipleDeviceWatcherWrapper : DeviceWatcherWrapperBase
    {
        private readonly string _aqsFilter;
        internal MultipleDeviceWatcherWrapper(DeviceWatcher deviceWatcher, string name, string aqsFilter) : base(deviceWatcher, name)
        {
            _aqsFilter = aqsFilter;
        }

        public override async Task<IEnumerable<object>> FindAllDevices()
        {
            // ToList materializes the results, so callers get a fixed list of native
            // DeviceInformation objects.
            return (await DeviceInformation.FindAllAsync(_aqsFilter)).ToList();
        }
    }
}
