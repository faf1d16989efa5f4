/*
 * Holds the command 18 reply: an active flag, an OutputRate and a TrackingMode2 mode.
 * ParseBinaryStream fills the three fields from the reader in that order and marks the message
 * Complete. ToBinaryStream writes them back in the same order, so the two methods agree on the
 * layout. The properties and the three-argument constructor let a caller build or inspect a reply
 * directly.
 */
namespace DeviceMessages
{
    using System;
    using System.ComponentModel;
    using System.IO;
    using Brimeto.Types;
    using Brimeto.Types.Devices;

    [Response]
    internal class GetActiveTrackingResponse : DeviceResponse<GetActiveTrackingResponse>
    {
        /// <summary>
        /// Starts as a default-constructed TBool and is replaced when a parse succeeds.
        /// </summary>
        private TBool m_IsActive = new TBool();
        /// <summary>
        /// Holds the enum's zero value until it is parsed or set.
        /// </summary>
        private OutputRate m_OutputRate = default(OutputRate);
        /// <summary>
        /// The mode an unparsed or parameterless-constructed reply reports.
        /// </summary>
        private TrackingMode2 m_Mode = TrackingMode2.a;
        public const byte CommandCode = 18;

        public GetActiveTrackingResponse() :
            base()
        {
        }

        /// <summary>
        /// Stores the three values as given, without checking the enum arguments.
        /// </summary>
        public GetActiveTrackingResponse(TBool isActive, OutputRate outputRate, TrackingMode2 mode)
        {
            this.m_IsActive = isActive;
            this.m_OutputRate = outputRate;
            this.m_Mode = mode;
        }

        public TBool IsActive
        {
            get
            {
                return this.m_IsActive;
            }
            set
            {
                this.m_IsActive = value;
            }
        }

        public OutputRate OutputRate
        {
            get
            {
                return this.m_OutputRate;
            }
            set
            {
                this.m_OutputRate = value;
            }
        }

        public TrackingMode2 Mode
        {
            get
            {
                return this.m_Mode;
            }
            set
            {
                this.m_Mode = value;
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
                return CommandCode;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "GetActiveTracking";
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

        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                this.m_IsActive.ToBinaryStream(writer);
                // Enums are boxed to object for the shared writer. OutputRate goes before Mode,
                // matching the read order in ParseBinaryStream.
                CalrivoSerializeRoot.WriteEnum<OutputRate>((object)this.m_OutputRate, writer);
                CalrivoSerializeRoot.WriteEnum<TrackingMode2>((object)this.m_Mode, writer);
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
                // Fields are read strictly in wire order. If a later read throws, the fields read
                // before it keep their new values, and Parsed is set to Failed before the
                // exception is rethrown.
                Globals.UnPack<TBool>(reader, out this.m_IsActive);
                this.m_OutputRate = (OutputRate)CalrivoSerializeRoot.ReadEnum<OutputRate>(reader);
                this.m_Mode = (TrackingMode2)CalrivoSerializeRoot.ReadEnum<TrackingMode2>(reader);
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
