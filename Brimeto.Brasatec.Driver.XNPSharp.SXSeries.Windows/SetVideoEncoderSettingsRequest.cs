/*
 * Request that sends two EncoderSettings values, one for low and one for high bandwidth, under
 * function code 18 on interface 51. ToBinaryStream delegates to each EncoderSettings in turn, low
 * first and then high, so the payload is the two serialized blocks back to back. Its response
 * class uses the same code, interface and name.
 */
using System.ComponentModel;
using Brimeto.Types.Devices;
using Brimeto.Types;

namespace DeviceMessages
{
    [Request]
    internal class SetVideoEncoderSettingsRequest : DeviceRequest<SetVideoEncoderSettingsRequest>
    {
        private EncoderSettings lowBandwidthSettings;
        private EncoderSettings highBandwidthSettings;
        /// <summary>
        /// Both settings start as new EncoderSettings instances, so ToBinaryStream has values to
        /// serialize even when no settings were supplied.
        /// </summary>
        public SetVideoEncoderSettingsRequest()
        {
            this.lowBandwidthSettings = new EncoderSettings();
            this.highBandwidthSettings = new EncoderSettings();
        }

        /// <summary>
        /// Arguments are stored without checks; low bandwidth comes first both in the parameter
        /// list and in the payload.
        /// </summary>
        public SetVideoEncoderSettingsRequest(EncoderSettings videoEncoderSettingsLowBandwidth, EncoderSettings videoEncoderSettingsHighBandwidth)
        {
            this.lowBandwidthSettings = videoEncoderSettingsLowBandwidth;
            this.highBandwidthSettings = videoEncoderSettingsHighBandwidth;
        }

        public const byte RequestFunctionCode = 18;

        public EncoderSettings LowBandwidthEncoderSettings
        {
            get
            {
                return this.lowBandwidthSettings;
            }
            set
            {
                this.lowBandwidthSettings = value;
            }
        }

        public EncoderSettings HighBandwidthEncoderSettings
        {
            get
            {
                return this.highBandwidthSettings;
            }
            set
            {
                this.highBandwidthSettings = value;
            }
        }

        [DefaultValue(false)]
        public override bool IsInternal
        {
            get
            {
                return false;
            }
        }

        public override byte Func_Id
        {
            get
            {
                return RequestFunctionCode;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "SetVideoEncoderSettings";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 51;
            }
        }

        public override TU16 DefaultTimeOut
        {
            get
            {
                return 0;
            }
        }

        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {
            try
            {
                // The low bandwidth block is written before the high bandwidth block, and anything
                // reading this payload has to expect that order.
                this.lowBandwidthSettings.ToBinaryStream(writer);
                this.highBandwidthSettings.ToBinaryStream(writer);
            }
            catch (System.Exception exception1)
            {
                // Rethrown with throw; so the original stack trace from the failing
                // EncoderSettings write is kept.
                throw;
            }
        }
    }
}
