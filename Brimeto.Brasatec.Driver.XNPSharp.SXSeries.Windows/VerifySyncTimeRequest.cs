/*
 * Defines the sync time check request, function 3 on interface 0x25, named "VerifySyncTime". Its
 * body is empty, and ToBinaryStream writes no bytes. The fields of this exchange, a sync flag and
 * the per-unit times, live only in VerifySyncTimeResponse.
 */
namespace DeviceMessages
{
    using System;
    using System.ComponentModel;
    using System.IO;
    using Brimeto.Types;
    using Brimeto.Types.Devices;

    /// <summary>
    /// Function 3 on interface 0x25, sent empty; the device answers with VerifySyncTimeResponse.
    /// </summary>
    [RequestAttribute]
    internal class VerifySyncTimeRequest : DeviceRequest<VerifySyncTimeRequest>
    {
        /// <summary>
        /// This equals VerifySyncTimeResponse.ResponseId and also WriteRequest.RequestId.
        /// Func_InterfaceId, 0x25 here against 0x23 there, keeps it apart from WriteRequest.
        /// </summary>
        public const byte RequestId = 3;

        public VerifySyncTimeRequest()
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
                return RequestId;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "VerifySyncTime";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 0x25;
            }
        }

        public override TU16 DefaultTimeOut
        {
            get
            {
                // Zero, unlike the 0x2710 that the Delete pair return.
                return 0;
            }
        }

        public override void ToBinaryStream(BinaryWriter writer)
        {
        }

        /// <summary>
        /// No request fields exist, so parsing just records success and leaves the reader
        /// untouched.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                base.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Stored before rethrowing, so Parsed shows Failed to any code still holding this
                // request.
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
