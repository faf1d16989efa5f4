/*
 * Defines the query for the prism target and its reply, both on interface 14 under command 13. The
 * request has no payload, so only its ids go out. The reply carries one LockModeValue, which
 * ToBinaryStream writes and ParseBinaryStream reads back. Parsing sets the base Parsed status to
 * Complete on success, or to Failed before rethrowing any error from the read.
 */
namespace DeviceMessages
{
    using System;
    using System.IO;
    using System.ComponentModel;
    using Brimeto.Types;
    using Brimeto.Types.Devices;

    [Request]
    internal class PrismTargetRequest : DeviceRequest<PrismTargetRequest>
    {
        public const byte CommandId = 13;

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
                return CommandId;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "GetPrismTarget";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 14;
            }
        }

        public override TU16 DefaultTimeOut
        {
        get {
            return (TU16)0;
        }
        }

        /// <summary>
        /// No arguments are needed to ask for the prism target.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
            base.Parsed = ParsedStatus.Complete;
        }
            catch (Exception exc_1)
            {
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }

    [Response]
    internal class PrismTargetResponse : DeviceResponse<PrismTargetResponse>
    {
        /// <summary>
        /// The reported prism target is typed as a LockModeValue. The default constructor fills it
        /// with a new instance until a reply is parsed.
        /// </summary>
        private LockModeValue prismTarget;
        public const byte CommandId = 13;

        public PrismTargetResponse()
        {
            this.prismTarget = new LockModeValue();
        }

        public PrismTargetResponse(LockModeValue prismTarget)
        {
            this.prismTarget = prismTarget;
        }

        public LockModeValue PrismTarget
        {
            get
            {
                return this.prismTarget;
            }
            set
            {
                this.prismTarget = value;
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
                return CommandId;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "GetPrismTarget";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 14;
            }
        }

        public override TU16 DefaultTimeOut
        {
        get {
            return (TU16)0;
        }
        }

        /// <summary>
        /// The reply body is exactly this one value, with nothing written before or after it.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
            this.prismTarget.ToBinaryStream(writer);
        }
            catch (Exception exc_1)
            {
                throw;
            }
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
            // Unpacks the same single LockModeValue that ToBinaryStream writes. Any exception
            // marks the reply Failed and then propagates.
            Globals.UnPack<LockModeValue>(reader, out this.prismTarget);
                base.Parsed = ParsedStatus.Complete;
            }
            catch (Exception exc_1)
            {
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
