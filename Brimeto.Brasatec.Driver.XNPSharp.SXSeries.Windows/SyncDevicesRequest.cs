/*
 * Defines the device sync request, function 4 on interface 0x25, named "SyncDevices". Its id is
 * the highest among the 0x25 messages shown. Its body is empty: ToBinaryStream writes nothing and
 * ParseBinaryStream only marks the inherited Parsed status Complete.
 */
namespace DeviceMessages
{
    using System;
    using System.ComponentModel;
    using System.IO;
    using Brimeto.Types;
    using Brimeto.Types.Devices;

    /// <summary>
    /// Function 4 on interface 0x25, carrying no payload; it pairs with SyncDevicesResponse.
    /// </summary>
    [RequestAttribute]
    internal class SyncDevicesRequest : DeviceRequest<SyncDevicesRequest>
    {
        /// <summary>
        /// Func_Id returns this constant. SyncDevicesResponse.ResponseId has the same value, 4.
        /// </summary>
        public const byte RequestId = 4;

        public SyncDevicesRequest()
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
                return 0;
            }
        }

        /// <summary>
        /// No bytes are written, so this request adds no payload.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
        }

        /// <summary>
        /// There is nothing to parse, so Parsed is set to Ok unconditionally.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                base.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Set before rethrowing, so Parsed reads Failed whether or not the caller handles
                // the exception.
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
