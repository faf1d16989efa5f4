/*
 * Describes the Write request on interface 0x23, which carries a data blob together with a base
 * address, a checksum and the target flash area. The parameterless constructor gives each member a
 * fresh default and sets the area to FlashArea2.a, the same default DeleteRequest uses. The
 * four-argument constructor stores its inputs as given.
 */
namespace DeviceMessages
{
    using System.ComponentModel;
    using Brimeto.Types;
    using Brimeto.Types.Devices;

    [RequestAttribute]
    internal class WriteRequest : DeviceRequest<WriteRequest>
    {
        private TBlob data;
        private TU32 baseAddress;
        private TU32 checksum;
        private FlashArea2 flashArea;
        /// <summary>
        /// Request id 3 sits beside GetStatus at 1 and Delete at 2 on the same interface, 0x23.
        /// </summary>
        public const byte RequestId = 3;

        public WriteRequest()
        {
            this.data = new TBlob();
            this.baseAddress = new TU32();
            this.checksum = new TU32();
            this.flashArea = FlashArea2.a;
        }

        /// <summary>
        /// The csum parameter is stored in the checksum field. The constructor neither computes it
        /// nor compares it with data, so whatever value is passed is kept as is.
        /// </summary>
        public WriteRequest(TBlob data, TU32 baseAddress, TU32 csum, FlashArea2 flashArea)
        {
            this.data = data;
            this.baseAddress = baseAddress;
            this.checksum = csum;
            this.flashArea = flashArea;
        }

        public TBlob Data
        {
            get
            {
                return this.data;
            }
            set
            {
                this.data = value;
            }
        }

        public TU32 BaseAddress
        {
            get
            {
                return this.baseAddress;
            }
            set
            {
                this.baseAddress = value;
            }
        }

        public TU32 Checksum
        {
            get
            {
                return this.checksum;
            }
            set
            {
                this.checksum = value;
            }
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
                return "Write";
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
                // Unlike DeleteRequest, which returns 0x2710, this request reports a default
                // timeout of 0.
                return 0;
            }
        }
    }
}
