/*
 * Carries the flash status reply for function 1 on interface 0x23: the largest block size, the
 * memory layout, which binary is active and a firmware version string. ToBinaryStream and
 * ParseBinaryStream handle the four fields in one fixed order, with nothing between them to mark
 * where each begins, so the two methods must change together. The default constructor gives each
 * field a fresh wrapper or the enum's a member, so ToBinaryStream finds no null field on an
 * unparsed reply. Parsing overwrites each field in turn and sets the inherited Parsed status at
 * the end.
 */
namespace DeviceMessages
{
    using System;
    using System.ComponentModel;
    using System.IO;
    using Brimeto.Types;
    using Brimeto.Types.Devices;

    /// <summary>
    /// Reply to GetStatusRequest describing flash: block size limit, memory layout, active binary
    /// and firmware version.
    /// </summary>
    [ResponseAttribute]
    internal class GetStatusResponse : DeviceResponse<GetStatusResponse>
    {
        /// <summary>
        /// This is the first value on the wire. Globals.UnPack assigns it through an out argument.
        /// </summary>
        private TU32 maxBlockSize;
        private FlashLayout flashMemoryLayout;
        private ActiveBinaryKind activeBinary;
        /// <summary>
        /// This is written and read last, after both enums. The count argument is never used, so
        /// any bytes after it stay in the reader.
        /// </summary>
        private TStringA firmwareVersion;
        public const byte ResponseId = 1;

        public GetStatusResponse()
        {
            this.maxBlockSize = new TU32();
            this.flashMemoryLayout = FlashLayout.a;
            this.activeBinary = ActiveBinaryKind.a;
            this.firmwareVersion = new TStringA();
        }

        /// <summary>
        /// Stores the arguments as given. A null TU32 or TStringA makes ToBinaryStream throw when
        /// it calls into that field.
        /// </summary>
        public GetStatusResponse(TU32 maxBlockSize, FlashLayout flashMemoryLayout, ActiveBinaryKind activeBinary, TStringA firmwareVersion)
        {
            this.maxBlockSize = maxBlockSize;
            this.flashMemoryLayout = flashMemoryLayout;
            this.activeBinary = activeBinary;
            this.firmwareVersion = firmwareVersion;
        }

        public TU32 MaxBlockSize
        {
            get
            {
                return this.maxBlockSize;
            }
            set
            {
                this.maxBlockSize = value;
            }
        }

        public FlashLayout FlashMemoryLayout
        {
            get
            {
                return this.flashMemoryLayout;
            }
            set
            {
                this.flashMemoryLayout = value;
            }
        }

        public ActiveBinaryKind ActiveBinary
        {
            get
            {
                return this.activeBinary;
            }
            set
            {
                this.activeBinary = value;
            }
        }

        public TStringA FirmwareVersion
        {
            get
            {
                return this.firmwareVersion;
            }
            set
            {
                this.firmwareVersion = value;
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
                return ResponseId;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "GetStatus";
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
                return 0;
            }
        }

        /// <summary>
        /// Field order here (size, layout, active binary, version) must match ParseBinaryStream
        /// exactly, since fields carry no tags.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                this.maxBlockSize.ToBinaryStream(writer);
                Brimeto.Types.Devices.CalrivoSerializeRoot.WriteEnum<FlashLayout>(this.flashMemoryLayout, writer);
                Brimeto.Types.Devices.CalrivoSerializeRoot.WriteEnum<ActiveBinaryKind>(this.activeBinary, writer);
                this.firmwareVersion.ToBinaryStream(writer);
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
                // UnPack fills the field through an out argument, so the value set by the
                // constructor is never read here.
                Globals.UnPack<TU32>(reader, out this.maxBlockSize);
                // Enums pass through the shared enum reader and writer so that both directions use
                // the same width.
                this.flashMemoryLayout = (FlashLayout) Brimeto.Types.Devices.CalrivoSerializeRoot.ReadEnum<FlashLayout>(reader);
                // This read must come after the layout read, in the same order as the WriteEnum
                // calls in ToBinaryStream.
                this.activeBinary = (ActiveBinaryKind) Brimeto.Types.Devices.CalrivoSerializeRoot.ReadEnum<ActiveBinaryKind>(reader);
                Globals.UnPack<TStringA>(reader, out this.firmwareVersion);
                // Ok is set only after all four fields have been read; a short or bad stream
                // leaves the state as Error.
                base.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // If a read fails partway, the fields read before the failure keep their new
                // values and the rest keep their old ones. Only Parsed marks the reply as failed.
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
