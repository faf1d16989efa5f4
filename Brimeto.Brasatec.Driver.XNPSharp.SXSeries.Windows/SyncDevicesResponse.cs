/*
 * Represents the device sync reply, named "SyncDevices". It holds no fields: ToBinaryStream writes
 * nothing and ParseBinaryStream only sets the inherited Parsed status to Complete. A parsed
 * instance therefore carries nothing beyond its id, interface and name.
 */
namespace DeviceMessages
{
    using System;
    using System.ComponentModel;
    using System.IO;
    using Brimeto.Types;
    using Brimeto.Types.Devices;

    /// <summary>
    /// Empty reply to SyncDevicesRequest, matched by id 4 on interface 0x25.
    /// </summary>
    [ResponseAttribute]
    internal class SyncDevicesResponse : DeviceResponse<SyncDevicesResponse>
    {
        /// <summary>
        /// The same value as SyncDevicesRequest.RequestId. Func_Id returns it.
        /// </summary>
        public const byte ResponseId = 4;

        public SyncDevicesResponse()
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
                return "SyncDevices";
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
                // Zero, the same as the request.
                return 0;
            }
        }

        /// <summary>
        /// Writes no bytes to the writer.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
        }

        /// <summary>
        /// No fields are read; the reader position and count are left untouched.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                base.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Failed is recorded before the exception is rethrown to the caller.
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
