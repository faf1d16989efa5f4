/*
 * Finds access-point devices over Wi-Fi by broadcasting a short text request and turning each
 * valid reply into device info for the base observer. Scan returns at once when Wi-Fi is
 * unavailable. Otherwise it passes OnResponse to the network provider as the broadcast callback,
 * so replies are handled later, outside the returned task. Each reply is checked by the name
 * validator, parsed with a fixed response context and built into an AccessPointDeviceInfo by the
 * factory. CheckConnection asks the provider whether the device's IP is reachable.
 */
using System.Text;
using System.Threading;
using System.Threading.Tasks;
using Alrinor.Sdk.Common.Internal.Communication.Response;
using Alrinor.Sdk.Common.Internal.Communication.Response.RawResponse;
using Alrinor.Sdk.Common.Internal.Device.Abstractions;
using Alrinor.Sdk.Common.Internal.Discovery.Abstractions;
using Alrinor.Sdk.Common.Internal.Extensions;
using Alrinor.Sdk.Common.Internal.Factories;
using Alrinor.Sdk.Common.Public.Communication.Response;
using Alrinor.Sdk.Core.Communication.DeviceInfo;
using Alrinor.Sdk.Core.Services;

namespace Alrinor.Sdk.Core.Device.Observers
{
    /// <summary>
    /// Device observer of Access point devices.
    /// </summary>
    internal class AccessPointDevicesObserver : WifiDevicesObserverBase<AccessPointDeviceInfo>
    {
        private readonly IDeviceNameValidator _deviceValidator;
        private readonly IWifiAvailabilityService _availabilityService;
        private readonly INetworkProvider _networkProvider;
        private readonly IResponseService _responseService;
        private readonly IDeviceFactory _deviceFactory;

        /// <summary>
        /// Creates observer with provided dependencies.
        /// </summary>
        /// <param name="deviceValidator">Device name validator.</param>
        /// <param name="availabilityService">Wifi availability service.</param>
        /// <param name="networkProvider">Network provider.</param>
        /// <param name="responseService">Response service.</param>
        /// <param name="deviceFactory">Device factory.</param>
        /// <param name="devicesFilteringService">Devices filtering service.</param>
        public AccessPointDevicesObserver(IDeviceNameValidator deviceValidator, IWifiAvailabilityService availabilityService,
            INetworkProvider networkProvider, IResponseService responseService,
            IDeviceFactory deviceFactory, IAvailableDevicesFilteringService devicesFilteringService)
            : base(devicesFilteringService)
        {
            _deviceValidator = deviceValidator;
            _availabilityService = availabilityService;
            _networkProvider = networkProvider;
            _responseService = responseService;
            _deviceFactory = deviceFactory;
        }

        /// <summary>
        /// The returned task is already complete and never waits for replies; the token is only
        /// passed on to the broadcast.
        /// </summary>
        protected override Task Scan(CancellationToken ct)
        {
            // Wifi in not enabled.
            if (!_availabilityService.Available)
            {
                return Task.CompletedTask;
            }

            // The request is the text who ended by CR LF, sent as UTF-8 bytes.
            var requestData = Encoding.UTF8.GetBytes("who\r\n");
            _networkProvider.BroadcastPackets(OnResponse, requestData, ct);

            return Task.CompletedTask;
        }

        /// <summary>
        /// A device counts as connected when the provider reports its stored IP as reachable.
        /// </summary>
        protected override Task<bool> CheckConnection(AccessPointDeviceInfo deviceInfo)
        {
            return _networkProvider.IsIpAvailable(deviceInfo.Ip);
        }

        private void OnResponse(byte[] response)
        {
            // Only bytes up to the terminator are decoded for validation and logging; the +1 keeps
            // the terminator byte itself in the text.
            var data = Encoding.UTF8.GetString(response, 0, response.FindTerminatorIndex() + 1);
            Logger.Info("udp response received - " + data);

            // Validate device type.
            if (!_deviceValidator.Validate(data))
            {
                return;
            }

            // The parser gets the whole raw reply, not the trimmed text used for validation.
            var rawResponse = new WifiRawResponse(response);
            // Any other result, including null, goes to the else branch and is only logged.
            if (_responseService.Parse(rawResponse, new ResponseContext("S910")) is Common.Public.Communication.Response.Response.DeviceInfoResponse parsedResponse)
            {
                // The factory result is cast directly, so any other type would throw
                // InvalidCastException here.
                OnDeviceAdded((AccessPointDeviceInfo)_deviceFactory.CreateAccessPoint(parsedResponse));
            }
            else
            {
                Logger.Info("Access point device - unable to parse " + response.ToUtf8String());
            }
        }
    }
}
