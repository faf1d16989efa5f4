/*
 * Sends command 23 with an empty payload: serialization writes nothing and parsing only marks the
 * message Complete.
 */
namespace DeviceMessages
{
    using System;
    using System.ComponentModel;
    using System.IO;
    using Brimeto.Types;
    using Brimeto.Types.Devices;

    [Request]
    internal class GetInstrumentLimitsV2Request : DeviceRequest<GetInstrumentLimitsV2Request>
    {
        /// <summary>
        /// Returned by Func_Id, together with interface id 48 and the name GetInstrumentLimitsV2.
        /// </summary>
        public const byte CommandCode = 23;

        public GetInstrumentLimitsV2Request() :
            base()
        {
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
                return CommandCode;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "GetInstrumentLimitsV2";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 48;
            }
        }

        public override TU16 DefaultTimeOut
        {
            get
            {
                return (TU16) (ushort) 0;
            }
        }

        /// <summary>
        /// The request has no fields, so the payload is empty.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // The reader stays at its current position, and the outcome is Complete unless
                // this assignment throws.
                this.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                this.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
