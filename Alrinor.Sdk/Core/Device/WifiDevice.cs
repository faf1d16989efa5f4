/*
 * Wi-Fi variant of the shared device base. It reports that it cannot read, and it consumes plain
 * responses ending in a colon before they reach the base handling. All construction and other
 * response handling is delegated to the base class.
 */
using System.Linq;
using Alrinor.Sdk.Common.Internal.Communication.Response;
using Alrinor.Sdk.Common.Internal.Services;
using Alrinor.Sdk.Common.Public.Communication.Commands;
using Alrinor.Sdk.Common.Public.Communication.Response;
using Alrinor.Sdk.Common.Public.Communication.Response.Response;
using Alrinor.Sdk.Common.Public.Device;
using Alrinor.Sdk.Core.Communication.DeviceChannels;

// ReSharper disable once CheckNamespace
namespace Alrinor.Sdk.Core.Device
{
    internal sealed class WifiDevice : DeviceBase<IWifiCommands>, IWifiDevice
    {
        internal WifiDevice(
            IPayloadService payloadService,
            IResponseService responseService,
            DeviceChannelBase deviceChannel,
            IWifiCommands commands,
            IDeviceInfo deviceInfo
            ) : base(payloadService, responseService, deviceChannel, commands, deviceInfo)
        {

        }

        public override bool CanRead => false;

        protected override bool TryHandleParsedResponseInternally(IResponse response)
        {
            var pingResponse = response as PlainResponse;
            // A plain response whose last character is ':', such as "ping:", counts as handled
            // here and never reaches the base handler. Other responses, including ones that are
            // not PlainResponse, fall through.
            if (pingResponse != null &&
                pingResponse.Response.Last() == ':')
            {
                return true;
            }

            return base.TryHandleParsedResponseInternally(response);
        }
    }
}
