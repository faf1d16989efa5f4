/*
 * Defines one pair of messages that sets the active DR target (command 10) and another pair that
 * reads it back (command 11), all on interface 14. Each request is tied to its response by a
 * shared CommandId constant and the same Func_Name string. ToBinaryStream writes a payload and
 * ParseBinaryStream reads it back in the same field order. Only SetActiveDrTargetRequest and
 * GetDrTargetResponse carry a payload, which is a single LaserPointerValue. Parsing records its
 * outcome in the base Parsed property: Complete on success, or Failed before the exception is
 * rethrown.
 */
namespace DeviceMessages
{
    using System;
    using System.IO;
    using System.ComponentModel;
    using Brimeto.Types;
    using Brimeto.Types.Devices;

    [Request]
    internal class SetActiveDrTargetRequest : DeviceRequest<SetActiveDrTargetRequest>
    {
        /// <summary>
        /// This is the only payload field. The default constructor fills it, so a freshly built
        /// request already has a value to serialize.
        /// </summary>
        private LaserPointerValue drTarget;
        public const byte CommandId = 10;

        public SetActiveDrTargetRequest()
        {
            this.drTarget = new LaserPointerValue();
        }

        /// <summary>
        /// Stores the caller's value as given, and that is exactly what ToBinaryStream writes.
        /// </summary>
        public SetActiveDrTargetRequest(LaserPointerValue drTarget)
        {
            this.drTarget = drTarget;
        }

        public LaserPointerValue DrTarget
        {
            get
            {
                return this.drTarget;
            }
            set
            {
                this.drTarget = value;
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

        /// <summary>
        /// CommandId 10 pairs this request with SetActiveDrTargetResponse, which declares the same
        /// constant.
        /// </summary>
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
                return "SetActiveTargetDr";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                // All request and response classes in these files return interface id 14.
                return 14;
            }
        }

        public override TU16 DefaultTimeOut
        {
        get {
            // This pair uses a timeout of 5, while the GetDrTarget pair below uses 0.
            return (TU16)5;
        }
        }

        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
            // The whole payload is the serialized LaserPointerValue, and this method writes
            // nothing else around it.
            this.drTarget.ToBinaryStream(writer);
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
            // Reads back the one value that ToBinaryStream writes. If any exception occurs, Parsed
            // is set to Failed before rethrowing, so the message's state reflects the failed
            // parse.
            Globals.UnPack<LaserPointerValue>(reader, out this.drTarget);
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
    internal class SetActiveDrTargetResponse : DeviceResponse<SetActiveDrTargetResponse>
    {
        public const byte CommandId = 10;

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
                return "SetActiveTargetDr";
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
            return (TU16)5;
        }
        }

        /// <summary>
        /// The acknowledgement has no body, so nothing is written after the ids.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
            // There are no fields to read, so parsing only marks the response Complete without
            // touching the reader.
            base.Parsed = ParsedStatus.Complete;
        }
            catch (Exception exc_1)
            {
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }

    [Request]
    internal class GetDrTargetRequest : DeviceRequest<GetDrTargetRequest>
    {
        public const byte CommandId = 11;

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
                return "GetDrTarget";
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
        /// The read request sends only its ids, and the target comes back in GetDrTargetResponse.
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
    internal class GetDrTargetResponse : DeviceResponse<GetDrTargetResponse>
    {
        /// <summary>
        /// Holds the target carried by the reply. ParseBinaryStream replaces the default instance
        /// when it unpacks the reply.
        /// </summary>
        private LaserPointerValue drTarget;
        public const byte CommandId = 11;

        public GetDrTargetResponse()
        {
            this.drTarget = new LaserPointerValue();
        }

        public GetDrTargetResponse(LaserPointerValue drTarget)
        {
            this.drTarget = drTarget;
        }

        public LaserPointerValue DrTarget
        {
            get
            {
                return this.drTarget;
            }
            set
            {
                this.drTarget = value;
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
                return "GetDrTarget";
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

        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
            this.drTarget.ToBinaryStream(writer);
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
            // Uses the same single-LaserPointerValue layout as SetActiveDrTargetRequest, so a
            // value read here has the shape that request writes.
            Globals.UnPack<LaserPointerValue>(reader, out this.drTarget);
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
