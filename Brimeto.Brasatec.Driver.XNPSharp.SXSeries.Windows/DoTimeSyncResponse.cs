/*
 * Models the reply to command 12 as an empty message: nothing is serialized, and parsing only sets
 * Parsed to Complete. Its identity properties mirror DoTimeSyncRequest.
 */
namespace DeviceMessages
{
    using System;
    using System.ComponentModel;
    using System.IO;
    using Brimeto.Types;
    using Brimeto.Types.Devices;

    [Response]
    internal class DoTimeSyncResponse : DeviceResponse<DoTimeSyncResponse>
    {
        /// <summary>
        /// Named CommandCode here, while the request names the same value MessageId.
        /// </summary>
        public const byte CommandCode = 12;

        public DoTimeSyncResponse() :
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
                return "DoTimeSync";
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
        /// Writes no bytes, since the response has no fields.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // The reader is not advanced, so the parse ends Complete whatever the stream
                // holds.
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
