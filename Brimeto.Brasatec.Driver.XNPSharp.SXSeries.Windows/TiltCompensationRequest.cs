/*
 * Defines a query for the tilt compensation state and its reply, on interface 14 under command 7.
 * The request sends only its ids. The reply's body is a single TiltCompensationState enum, written
 * and read through CalrivoSerializeRoot. Parsing marks the base Parsed status Complete, or Failed
 * before rethrowing when the read throws.
 */
namespace DeviceMessages
{
    using System;
    using System.IO;
    using System.ComponentModel;
    using Brimeto.Types;
    using Brimeto.Types.Devices;

    [Request]
    internal class TiltCompensationRequest : DeviceRequest<TiltCompensationRequest>
    {
        public const byte CommandId = 7;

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
                return "GetTiltCompensation";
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
        /// The query carries no parameters.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
            // With no body to read, parsing the request only sets its status.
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
    internal class TiltCompensationResponse : DeviceResponse<TiltCompensationResponse>
    {
        /// <summary>
        /// State carried by the reply and the only field on the wire.
        /// </summary>
        private TiltCompensationState state;
        public const byte CommandId = 7;

        public TiltCompensationResponse()
        {
            // Numeric 0 gives the enum's zero member until a reply is parsed or a state is set.
            this.state = 0;
        }

        public TiltCompensationResponse(TiltCompensationState state)
        {
            this.state = state;
        }

        public TiltCompensationState State
        {
            get
            {
                return this.state;
            }
            set
            {
                this.state = value;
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
                return "GetTiltCompensation";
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
            // The enum's wire width is set by CalrivoSerializeRoot, and ReadEnum in ParseBinaryStream
            // must read the same width back.
            CalrivoSerializeRoot.WriteEnum<TiltCompensationState>(this.state, writer);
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
                // The cast turns the helper's result back into TiltCompensationState. If the read
                // fails, the status becomes Failed and the exception continues to the caller.
                this.state = (TiltCompensationState)CalrivoSerializeRoot.ReadEnum<TiltCompensationState>(reader);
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
