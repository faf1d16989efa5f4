/*
 * Builds and decodes a request on interface 0x11 with function code 1 whose body is one TD64,
 * DeflectionAngle. ToBinaryStream writes that value and ParseBinaryStream reads it back, so the
 * same class serves both sending and decoding. SetStaticZeroFromIndexResponse has the same code,
 * interface and Func_Name but an empty body.
 */
namespace DeviceMessages
{
    using System;
    using System.ComponentModel;
    using System.IO;
    using Brimeto.Types;
    using Brimeto.Types.Devices;

    [Request]
    internal class SetStaticZeroFromIndexRequest : DeviceRequest<SetStaticZeroFromIndexRequest>
    {
        /// <summary>
        /// This is the only body field and fills the whole payload.
        /// </summary>
        private TD64 deflectionAngle;
        public const byte FunctionCode = 1;

        public SetStaticZeroFromIndexRequest()
        {
            // DeflectionAngle starts as a new TD64, so a default-built request has a value to
            // write.
            this.deflectionAngle = new TD64();
        }

        public SetStaticZeroFromIndexRequest(TD64 deflectionAngle)
        {
            this.deflectionAngle = deflectionAngle;
        }

        public TD64 DeflectionAngle
        {
            get
            {
                return this.deflectionAngle;
            }
            set
            {
                this.deflectionAngle = value;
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
                return FunctionCode;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "SetStaticZeroFromIndex";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 0x11;
            }
        }

        /// <summary>
        /// Returns zero, the same value every request and response in this set returns.
        /// </summary>
        public override TU16 DefaultTimeOut
        {
            get
            {
                return (TU16)0;
            }
        }

        /// <summary>
        /// Writes the TD64 through its DeviceValueType form. The wire format is set by that type,
        /// not by this class.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                ((DeviceValueType)this.deflectionAngle).ToBinaryStream(writer);
            }
            catch (Exception )
            {
                throw;
            }
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // Reads back the one TD64 that ToBinaryStream writes. Parsed becomes Complete only
                // if this returns without throwing.
                Globals.UnPack<TD64>(reader, out this.deflectionAngle);
                base.Parsed = ParsedStatus.Complete;
            }
            catch (Exception )
            {
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
