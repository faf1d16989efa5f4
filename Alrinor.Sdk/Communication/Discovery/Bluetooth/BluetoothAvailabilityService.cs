/*
 * Binds the shared radio availability logic to the Bluetooth radio by handing RadioKind.Bluetooth
 * to the base constructor.
 */
using Alrinor.Sdk.Common.Internal.Discovery;
using Alrinor.Sdk.Common.Internal.Discovery.Abstractions;


namespace Alrinor.Sdk.Communication.Discovery.Bluetooth
{
    internal class BluetoothAvailabilityService : RadioAvailabilityServiceBase, IBluetoothAvailabilityService
    {
        public BluetoothAvailabilityService() : base(RadioKind.Bluetooth)
        {
        }
    }
}
