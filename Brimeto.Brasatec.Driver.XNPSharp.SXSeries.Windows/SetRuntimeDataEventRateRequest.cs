/*
 * Request that carries one TU16 period value as its whole payload, written by ToBinaryStream and
 * read back by ParseBinaryStream. It has no sensor field and reports function code 1 on interface
 * 33.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    [Request]
    internal class SetRuntimeDataEventRateRequest : DeviceRequest<SetRuntimeDataEventRateRequest>
    {
        private TU16 period;

        public SetRuntimeDataEventRateRequest()
        {
            this.period = new TU16();
        }

        public SetRuntimeDataEventRateRequest(TU16 period)
        {
            this.period = period;
        }

        public const byte RequestFunctionCode = 1;

        public TU16 Period
        {
            get
            {
                return this.period;
            }
            set
            {
                this.period = value;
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
                return "SetRuntimeDataEventRate";
            }
        }

        /// <summary>
        /// Returns 33, not the 51 returned by the sensor-setting messages alongside it, so this
        /// function code 1 is tied to a different interface.
        /// </summary>
        public override byte Func_InterfaceId
        {
            get
            {
                return 33;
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
                // The period is the only item written, so the payload is exactly one serialized
                // TU16.
                period.ToBinaryStream(writer);
            }
            catch (Exception exception1)
            {
                throw;
            }
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // Reads the single TU16 back, keeping parse and write symmetric: one value out,
                // one value in.
                Globals.UnPack<TU16>(reader, out period);
                base.Parsed = ParsedStatus.Complete;
            }
            catch (Exception exception1)
            {
                base.Parsed = ParsedStatus.Failed;
                // Failed is recorded before the exception is rethrown unchanged.
                throw;
            }
        }
    }
}
