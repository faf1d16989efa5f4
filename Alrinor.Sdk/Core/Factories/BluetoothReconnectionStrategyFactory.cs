/*
 * Picks the reconnection strategy for a Bluetooth channel from the device model name. "S910" and
 * "D810" share one strategy, and every other name, including null, gets
 * OthersReconnectionStrategy. The match is exact and case-sensitive. The channel must be a
 * BluetoothDeviceChannelBase or the cast throws.
 */
using Alrinor.Sdk.Common.Internal.Communication;
using Alrinor.Sdk.Common.Internal.Device.Abstractions;
using Alrinor.Sdk.Common.Internal.Factories;
using Alrinor.Sdk.Core.Communication.DeviceChannels;

namespace Alrinor.Sdk.Core.Factories
{
    internal class BluetoothReconnectionStrategyFactory : IBluetoothReconnectionStrategyFactory
    {
        public IBluetoothReconnectionStrategy Create(IDeviceChannel deviceChannel, string modelName)
        {
            switch (modelName)
            {
                case "S910":
                case "D810":
                    return new S910D810ReconnectionStrategy((BluetoothDeviceChannelBase)deviceChannel);
                default:
                    return new OthersReconnectionStrategy((BluetoothDeviceChannelBase)deviceChannel);
            }
        }
    }
}
