/*
 * Before a Wi-Fi connection is attempted, asks the injected network provider whether the device's
 * IP is reachable and, if not, aborts with a WifiConnectionException.
 */
using System.Threading.Tasks;
using Alrinor.Sdk.Common.Internal.Device.Abstractions;
using Alrinor.Sdk.Common.Internal.Discovery.Abstractions;
using Alrinor.Sdk.Common.Public.Enums;
using Alrinor.Sdk.Common.Public.Exceptions.Wifi;

namespace Alrinor.Sdk.Core.Device
{
    internal class AccessPointConnectionVerifier : IWifiConnectionVerifier
    {
        private readonly INetworkProvider _networkProvider;

        public AccessPointConnectionVerifier(INetworkProvider networkProvider)
        {
            _networkProvider = networkProvider;
        }

        public async Task VerifyBeforeConnecting(IWifiDeviceInfo deviceInfo)
        {
            bool isIpAvailable = await _networkProvider.IsIpAvailable(deviceInfo.Ip);
            if (!isIpAvailable)
            {
                // The exception carries both the AccessPointIpUnreachable error code and the
                // unreachable IP.
                throw new WifiConnectionException(ConnectionError.AccessPointIpUnreachable, deviceInfo.Ip);
            }
        }
    }
}
