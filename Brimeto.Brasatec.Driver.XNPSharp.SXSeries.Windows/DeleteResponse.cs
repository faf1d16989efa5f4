/*
 * Describes the reply to the flash erase, which is function 2 on interface 0x23 and named
 * "Delete", the same id, interface and name the erase request reports. It has no fields:
 * ToBinaryStream writes nothing and ParseBinaryStream only sets the inherited Parsed status.
 */
namespace DeviceMessages
{
    using System;
    using System.ComponentModel;
    using System.IO;
    using Brimeto.Types;
    using Brimeto.Types.Devices;

    /// <summary>
    /// Empty reply to DeleteRequest; it keeps the same 0x2710 timeout as the request.
    /// </summary>
    [ResponseAttribute]
    internal class DeleteResponse : DeviceResponse<DeleteResponse>
    {
        /// <summary>
        /// Func_Id returns this constant. Its value 2 equals DeleteRequest.RequestId.
        /// </summary>
        public const byte ResponseId = 2;

        public DeleteResponse()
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
                return ResponseId;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "Delete";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 0x23;
            }
        }

        /// <summary>
        /// Apart from the Delete request, every other message shown returns 0 here.
        /// </summary>
        public override TU16 DefaultTimeOut
        {
            get
            {
                return 0x2710;
            }
        }

        public override void ToBinaryStream(BinaryWriter writer)
        {
        }

        /// <summary>
        /// No fields exist, so parsing always records success.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                base.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Failed is recorded before the rethrow, so the instance's status shows the failed
                // attempt even though the exception still reaches the caller.
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
