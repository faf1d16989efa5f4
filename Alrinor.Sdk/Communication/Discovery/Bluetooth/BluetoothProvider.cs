/*
 * Reports whether the Bluetooth LE device with a given id counts as paired, looking it up through
 * the Windows Bluetooth API.
 */
using System;
using System.Threading.Tasks;
using Alrinor.Sdk.Common.Internal.Communication;
using Alrinor.Sdk.Common.Internal.Discovery;
using Windows.Devices.Bluetooth;

namespace Alrinor.Sdk.Communication.Discovery.Bluetooth
{
    internal class BluetoothProvider : IBluetoothProvider
    {
        public async Task<bool> IsPaired(string deviceId)
        {
            using (var device = await BluetoothLEDevice.FromIdAsync(deviceId))
            {
                if (device == null)
                {
                    return false;
                }

                // An id that resolves to no device gives false; a connected device counts as
                // paired even when the system pairing state says it is not.
                return device.DeviceInformation.Pairing.IsPaired ||
                       device.ConnectionStatus == BluetoothConnectionStatus.Connected;
            }
        }
    }
}
