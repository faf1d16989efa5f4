/*
 * Decides per device whether it passes the available-devices filter, with true meaning allowed.
 */
using Alrinor.Sdk.Common.Public.Device;

namespace Alrinor.Sdk.Core.Services
{
    internal interface IAvailableDevicesFilteringService
    {
        bool IsDeviceAllowed(IDeviceInfo device);
    }
}
