/*
 * Builds and reads the Delete request message, whose only payload is one flash area. The
 * parameterless constructor sets that area to FlashArea2.a, so a new instance can serialize before
 * the property is set. ToBinaryStream writes the area through CalrivoSerializeRoot.WriteEnum, and
 * ParseBinaryStream reads it back with ReadEnum. The two methods must stay in step for a round
 * trip to work.
 */
namespace DeviceMessages
{
    using System;
    using System.ComponentModel;
    using System.IO;
    using Brimeto.Types;
    using Brimeto.Types.Devices;

    [RequestAttribute]
    internal class DeleteRequest : DeviceRequest<DeleteRequest>
    {
        private FlashArea2 flashArea;
        public const byte RequestId = 2;

        public DeleteRequest()
        {
            this.flashArea = FlashArea2.a;
        }

        public DeleteRequest(FlashArea2 flashArea)
        {
            this.flashArea = flashArea;
        }

        public FlashArea2 FlashArea
        {
            get
            {
                return this.flashArea;
            }
            set
            {
                this.flashArea = value;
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
                return RequestId;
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

        public override TU16 DefaultTimeOut
        {
            get
            {
                // This request is the only one in these files with a nonzero default timeout,
                // 0x2710; the others return 0.
                return 0x2710;
            }
        }

        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                Brimeto.Types.Devices.CalrivoSerializeRoot.WriteEnum<FlashArea2>(this.flashArea, writer);
            }
            catch (Exception)
            {
                throw;
            }
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                this.flashArea = (FlashArea2) Brimeto.Types.Devices.CalrivoSerializeRoot.ReadEnum<FlashArea2>(reader);
                // Parsed is set to Complete only after the enum read succeeds. On any exception
                // the catch sets Failed and rethrows, so callers see both the status and the
                // original error.
                base.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
