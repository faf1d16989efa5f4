/*
 * A Bluetooth device on top of DeviceBase that overrides two response hooks. Raw responses that
 * carry a distance but no unit are enriched by reading the unit characteristic from the Bluetooth
 * channel and rebuilding the response. Parsed distance responses without a value, and all
 * temperature responses, return true here instead of reaching the base handler.
 */
using System.Linq;
using System.Threading.Tasks;
using Alrinor.Sdk.Common.Internal.Communication.Response.RawResponse;
using Alrinor.Sdk.Common.Internal.Services;
using Alrinor.Sdk.Common.Public.Communication.Commands;
using Alrinor.Sdk.Common.Public.Communication.Response;
using Alrinor.Sdk.Common.Public.Device;
using Alrinor.Sdk.Common.Public.Communication.Response.Response;
using Alrinor.Sdk.Core.Communication.DeviceChannels;
using Alrinor.Sdk.Common.Internal.Communication.Response;

namespace Alrinor.Sdk.Core.Device
{
    internal class BluetoothDevice : DeviceBase<IBluetoothCommands>, IBluetoothDevice
    {
        internal BluetoothDevice(
            IPayloadService payloadService,
            IResponseService responseService,
            DeviceChannelBase deviceChannel,
            IBluetoothCommands commands,
            IDeviceInfo deviceInfo) : base(payloadService, responseService, deviceChannel, commands, deviceInfo) { }

        public override bool CanRead => true;

        protected override bool TryHandleParsedResponseInternally(IResponse response)
        {
            // Both listed cases return true; every other response falls through to the base
            // implementation.
            switch (response)
            {
                case DistanceBluetoothResponse r when r.Distance == null:
                case TemperatureBluetoothResponse _:
                    return true;
                default:
                    return base.TryHandleParsedResponseInternally(response);
            }
        }

        protected override async Task<IRawResponse> TryHandleRawResponseInternally(IRawResponse rawResponse)
        {
            if (rawResponse is BluetoothRawResponse bluetoothRawResponse)
            {
                BluetoothDeviceChannelBase bluetoothDeviceChannelBase = (BluetoothDeviceChannelBase)DeviceChannel;

                // The extra read happens only when a distance is present and its unit is absent,
                // so other responses pass through untouched.
                bool canReadDistanceUnit = bluetoothRawResponse.KeyByteData.ContainsKey("DS_DISTANCE") &&
                                           !bluetoothRawResponse.KeyByteData.ContainsKey("DS_DISTANCE_UNIT");
                if (canReadDistanceUnit)
                {
                    byte[] data = await bluetoothDeviceChannelBase.ReadSpecificCharacteristic("DS_DISTANCE_UNIT");

                    // A null or empty read leaves the incoming raw response unchanged.
                    bool hasUnit = data != null && data.Any();
                    if (hasUnit)
                    {
                        // Entries are copied into a new dictionary so the unit is added without
                        // altering the original response; Add cannot collide because the unit key
                        // was checked absent above.
                        var additionalDictionary =
                            bluetoothRawResponse.KeyByteData.ToDictionary(d => d.Key, d => d.Value);
                        additionalDictionary.Add("DS_DISTANCE_UNIT", data);
                        rawResponse = new BluetoothRawResponse(additionalDictionary);
                    }
                }
            }

            return rawResponse;
        }
    }
}
