/*
 * Builds the request that turns a gamma setting on or off for one sensor, holding the sensor and a
 * TBool flag. ToBinaryStream writes the payload in a fixed order: the sensor enum first, then the
 * flag serialized by TBool itself. It reports function code 17 on interface 51, the same pair and
 * name the matching response class uses.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    [Request]
    internal class SetGammaModeRequest : DeviceRequest<SetGammaModeRequest>
    {
        private Sensor cameraId;
        private TBool enable;

        /// <summary>
        /// Defaults to Sensor.None with the flag off, so serializing before any setter call still
        /// writes defined values.
        /// </summary>
        public SetGammaModeRequest()
        {
            this.cameraId = Sensor.None;
            this.enable = new TBool(false);
        }

        public SetGammaModeRequest(Sensor cameraId, TBool enable)
        {
            this.cameraId = cameraId;
            this.enable = enable;
        }

        public const byte RequestFunctionCode = 17;

        public Sensor CameraId
        {
            get
            {
                return this.cameraId;
            }
            set
            {
                this.cameraId = value;
            }
        }

        public TBool Enable
        {
            get
            {
                return this.enable;
            }
            set
            {
                this.enable = value;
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
                return "SetGammaMode";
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

        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // The order of these two writes is the payload layout; swapping them changes the
                // bytes produced for this request.
                CalrivoSerializeRoot.WriteEnum<Sensor>(cameraId, writer);
                enable.ToBinaryStream(writer);
            }
            catch (Exception exception1)
            {
                // throw; rethrows the same exception with its original stack trace, so callers see
                // which write failed.
                throw;
            }
        }
    }
}
