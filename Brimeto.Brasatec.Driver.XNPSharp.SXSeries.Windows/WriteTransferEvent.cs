/*
 * Defines binary protocol messages for a device: a server event carrying a chunk of file data,
 * request and response pairs for opening and closing a file, and two client events carrying a
 * telescope-to-instrument pose. Each message reports a function id, a display name and an
 * interface id alongside its payload. The file messages use interface 8 and the transform events
 * use interface 38. Outgoing payloads are written field by field through ToBinaryStream. Incoming
 * payloads are read back in the same order through Globals.UnPack in ParseBinaryStream, which
 * records success or failure in the base Parsed status. Because field order is the wire layout,
 * reordering any write or read call changes the format.
 */
using System;
using System.ComponentModel;
using System.IO;

using Brimeto.Types;
using Brimeto.Types.Devices;
using Brimeto.Core.CommonDiagnostics;

namespace DeviceMessages
{
    /// <summary>
    /// Server event with code 4 on interface 8. It carries a packet number, a data blob and a pair
    /// of TU32 offset values, and it can both serialize and parse itself.
    /// </summary>
    [DeviceEvent]
    class WriteTransferEvent : DeviceEventFromServer<WriteTransferEvent>
    {
        TU32 packetNumber;
        TBlob buffer;
        TU32 offsetLw;
        TU32 offsetHw;
        /// <summary>
        /// Fills every field with a fresh empty wrapper, so the object can be serialized before any
        /// parse has filled it in.
        /// </summary>
        public WriteTransferEvent()
        {
            packetNumber = new TU32();
            buffer = new TBlob();
            offsetLw = new TU32();
            offsetHw = new TU32();
        }
        /// <summary>
        /// Stores the caller's objects as given, with no checks or copies made here.
        /// </summary>
        public WriteTransferEvent(TU32 packetNumber, TBlob buffer, TU32 offsetLw, TU32 offsetHw)
        {
            this.packetNumber = packetNumber;
            this.buffer = buffer;
            this.offsetLw = offsetLw;
            this.offsetHw = offsetHw;
        }
        public TU32 PacketNumber { get { return packetNumber; } set { packetNumber = value; } }
        public TBlob Buffer { get { return buffer; } set { buffer = value; } }
        public TU32 OffsetLw { get { return offsetLw; } set { offsetLw = value; } }
        public TU32 OffsetHw { get { return offsetHw; } set { offsetHw = value; } }
        public const byte EventCode = 4;
        public override byte Func_Id { get { return EventCode; } }
        [DefaultValue(false)]
        public override bool IsInternal
        {
            get { return false; }
        }
        public override string Func_Name { get { return "WriteTransfer"; } }
        public override byte Func_InterfaceId { get { return 8; } }
        /// <summary>
        /// Writes packetNumber, buffer, offsetLw and offsetHw in that order. ParseBinaryStream
        /// reads the same four fields in the same order, so a change to one method must be made in
        /// the other as well.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                this.packetNumber.ToBinaryStream(writer);
                this.buffer.ToBinaryStream(writer);
                this.offsetLw.ToBinaryStream(writer);
                this.offsetHw.ToBinaryStream(writer);
                return;
            }
            catch (System.Exception)
            {
                // Rethrows with the original stack trace. Any bytes already written before the
                // failure remain in the writer.
                throw;
            }
        }
        /// <summary>
        /// Replaces each field in declaration order with the value unpacked from the reader,
        /// matching the layout that ToBinaryStream produces.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                Globals.UnPack(reader, out this.packetNumber);
                Globals.UnPack(reader, out this.buffer);
                Globals.UnPack(reader, out this.offsetLw);
                Globals.UnPack(reader, out this.offsetHw);
                // Marked Complete only after all four fields have been read without an exception.
                base.Parsed = ParsedStatus.Complete;
                return;
            }
            catch (System.Exception)
            {
                // Records the failure before rethrowing, so the caller gets both the status and
                // the exception. Fields that were unpacked before the failing one keep their new
                // values.
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
    /// <summary>
    /// Open request with code 1 on interface 8, sent from this side only. It carries the storage
    /// type, folder, file name, open mode and a pair of TU32 total-size values.
    /// </summary>
    [Request]
    class OpenRequest : DeviceRequest<OpenRequest>
    {
        private FileStorageType storageType;
        private TStringA folder;
        private TStringA file;
        private FileOpenMode mode;
        private TU32 totalSizeLw;
        private TU32 totalSizeHw;
        public OpenRequest()
        {
            // The storage type starts at the enum's zero value, while mode is set explicitly to
            // Read.
            storageType = default(FileStorageType);
            folder = new TStringA();
            file = new TStringA();
            mode = FileOpenMode.Read;
            totalSizeLw = new TU32();
            totalSizeHw = new TU32();
        }
        public OpenRequest(FileStorageType storageType, TStringA folder, TStringA file, FileOpenMode mode, TU32 totalSizeLw, TU32 totalSizeHw)
        {
            this.storageType = storageType;
            this.folder = folder;
            this.file = file;
            this.mode = mode;
            this.totalSizeLw = totalSizeLw;
            this.totalSizeHw = totalSizeHw;
        }
        public FileStorageType StorageType { get { return storageType; } set { storageType = value; } }
        public TStringA Folder { get { return folder; } set { folder = value; } }
        public TStringA File { get { return file; } set { file = value; } }
        public FileOpenMode Mode { get { return mode; } set { mode = value; } }
        public TU32 TotalSizeLw { get { return totalSizeLw; } set { totalSizeLw = value; } }
        public TU32 TotalSizeHw { get { return totalSizeHw; } set { totalSizeHw = value; } }
        public const byte RequestCode = 1;
        
        [DefaultValue(false)]
        public override bool IsInternal
        {
            get { return false; }
        }
        public override byte Func_Id { get { return RequestCode; } }
        public override string Func_Name { get { return "Open"; } }
        public override byte Func_InterfaceId { get { return 8; } }

        /// <summary>
        /// Each read returns a new TU16 holding 0.
        /// </summary>
        public override TU16 DefaultTimeOut { get { return new TU16(0); } }

        /// <summary>
        /// Layout on the wire is storage type, folder, file, mode, totalSizeLw, then totalSizeHw.
        /// The peer must expect exactly this order.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // Enum fields are written through CalrivoSerializeRoot.WriteEnum rather than a
                // ToBinaryStream method of their own. Both enums sit in fixed positions among the
                // object fields.
                CalrivoSerializeRoot.WriteEnum<FileStorageType>(storageType, writer);
                this.folder.ToBinaryStream(writer);
                this.file.ToBinaryStream(writer);
                CalrivoSerializeRoot.WriteEnum<FileOpenMode>(mode, writer);
                this.totalSizeLw.ToBinaryStream(writer);
                this.totalSizeHw.ToBinaryStream(writer);
            }
            catch (System.Exception)
            {
                throw;
            }
        }
    }
    /// <summary>
    /// Reply to OpenRequest. It reuses code 1 on interface 8 and only parses, reading back a file
    /// name and a TU32 pair of total-size values.
    /// </summary>
    [Response]
    class OpenResponse : DeviceResponse<OpenResponse>
    {
        /// <summary>
        /// Both constructors assign the fields that are declared further down the class.
        /// </summary>
        public OpenResponse()
        {
            file = new TStringA();
            totalSizeLw = new TU32();
            totalSizeHw = new TU32();
        }
        public OpenResponse(TStringA file, TU32 totalSizeLw, TU32 totalSizeHw)
        {
            this.file = file;
            this.totalSizeLw = totalSizeLw;
            this.totalSizeHw = totalSizeHw;
        }
        private TStringA file;
        private TU32 totalSizeLw;
        private TU32 totalSizeHw;
        public TStringA File { get { return file; } set { file = value; } }
        public TU32 TotalSizeLw { get { return totalSizeLw; } set { totalSizeLw = value; } }
        public TU32 TotalSizeHw { get { return totalSizeHw; } set { totalSizeHw = value; } }
        public const byte ResponseCode = 1;
        
        [DefaultValue(false)]
        public override bool IsInternal
        {
            get { return false; }
        }
        public override byte Func_Id { get { return ResponseCode; } }
        public override string Func_Name { get { return "Open"; } }
        public override byte Func_InterfaceId { get { return 8; } }

        public override TU16 DefaultTimeOut { get { return new TU16(0); } }

        /// <summary>
        /// Reads file, totalSizeLw and totalSizeHw in that order. Parsed becomes Complete after all
        /// three are read, or Failed if any read throws.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                Globals.UnPack(reader, out this.file);
                Globals.UnPack(reader, out this.totalSizeLw);
                Globals.UnPack(reader, out this.totalSizeHw);
                base.Parsed = ParsedStatus.Complete;
                return;
            }
            catch (System.Exception)
            {
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
    /// <summary>
    /// Close request with code 2 on interface 8. Its layout matches OpenRequest without the mode
    /// field: storage type, folder, file, totalSizeLw, totalSizeHw.
    /// </summary>
    [Request]
    class CloseRequest : DeviceRequest<CloseRequest>
    {
        private FileStorageType storageType;
        private TStringA folder;
        private TStringA file;
        private TU32 totalSizeLw;
        private TU32 totalSizeHw;
        public CloseRequest()
        {
            storageType = default(FileStorageType);
            folder = new TStringA();
            file = new TStringA();
            totalSizeLw = new TU32();
            totalSizeHw = new TU32();
        }
        public CloseRequest(FileStorageType storageType, TStringA folder, TStringA file, TU32 totalSizeLw, TU32 totalSizeHw)
        {
            this.storageType = storageType;
            this.folder = folder;
            this.file = file;
            this.totalSizeLw = totalSizeLw;
            this.totalSizeHw = totalSizeHw;
        }
        public FileStorageType StorageType { get { return storageType; } set { storageType = value; } }
        public TStringA Folder { get { return folder; } set { folder = value; } }
        public TStringA File { get { return file; } set { file = value; } }
        public TU32 TotalSizeLw { get { return totalSizeLw; } set { totalSizeLw = value; } }
        public TU32 TotalSizeHw { get { return totalSizeHw; } set { totalSizeHw = value; } }
        public const byte RequestCode = 2;
        
        [DefaultValue(false)]
        public override bool IsInternal
        {
            get { return false; }
        }
        public override byte Func_Id { get { return RequestCode; } }
        public override string Func_Name { get { return "Close"; } }
        public override byte Func_InterfaceId { get { return 8; } }

        public override TU16 DefaultTimeOut { get { return new TU16(0); } }

        /// <summary>
        /// The enum is written first through CalrivoSerializeRoot.WriteEnum, followed by the object
        /// fields in declaration order.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                CalrivoSerializeRoot.WriteEnum<FileStorageType>(storageType, writer);
                this.folder.ToBinaryStream(writer);
                this.file.ToBinaryStream(writer);
                this.totalSizeLw.ToBinaryStream(writer);
                this.totalSizeHw.ToBinaryStream(writer);
            }
            catch (System.Exception)
            {
                throw;
            }
        }
    }
    /// <summary>
    /// Reply to CloseRequest with code 2 on interface 8. Its payload is a single string, which it
    /// can both write and parse.
    /// </summary>
    [Response]
    class CloseResponse : DeviceResponse<CloseResponse>
    {
        public CloseResponse()
        {
            file = new TStringA();
        }
        public CloseResponse(TStringA file)
        {
            this.file = file;
        }
        private TStringA file;
        public TStringA File { get { return file; } set { file = value; } }
        public const byte ResponseCode = 2;
        
        [DefaultValue(false)]
        public override bool IsInternal
        {
            get { return false; }
        }
        public override byte Func_Id { get { return ResponseCode; } }
        public override string Func_Name { get { return "Close"; } }
        public override byte Func_InterfaceId { get { return 8; } }

        public override TU16 DefaultTimeOut { get { return new TU16(0); } }

        /// <summary>
        /// The write and parse methods each handle the single file field, so the bytes one produces
        /// are the bytes the other reads.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                this.file.ToBinaryStream(writer);
                return;
            }
            catch (System.Exception)
            {
                throw;
            }
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // Parsed is set to Complete only when the string has been unpacked. The catch
                // below sets it to Failed and rethrows.
                Globals.UnPack(reader, out this.file);
                base.Parsed = ParsedStatus.Complete;
                return;
            }
            catch (System.Exception)
            {
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
    /// <summary>
    /// Client event with code 1 on interface 38. It carries one Pose in both directions, and the
    /// same field is the whole payload for writing and for parsing.
    /// </summary>
    [ClientEvent]
    class TelescopeToInstrumentTransformObsoleteEvent : DeviceEventFromClient<TelescopeToInstrumentTransformObsoleteEvent>
    {
        /// <summary>
        /// The default constructor creates an empty Pose, so ToBinaryStream can be called before
        /// any parse.
        /// </summary>
        private Pose transformParams;
        public TelescopeToInstrumentTransformObsoleteEvent()
        {
            transformParams = new Pose();
        }
        public TelescopeToInstrumentTransformObsoleteEvent(Pose transformParams)
        {
            this.transformParams = transformParams;
        }
        public Pose TransformParams { get { return transformParams; } set { transformParams = value; } }
        public const byte EventCode = 1;
        public override byte Func_Id { get { return EventCode; } }
        [DefaultValue(false)]
        public override bool IsInternal
        {
            get { return false; }
        }
        public override string Func_Name { get { return "TelescopeToInstrumentTransform_Obsolete"; } }
        public override byte Func_InterfaceId { get { return 38; } }
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                this.transformParams.ToBinaryStream(writer);
                return;
            }
            catch (System.Exception)
            {
                throw;
            }
        }
        /// <summary>
        /// Unpacks the single Pose. The status becomes Complete on success, or Failed when UnPack
        /// throws, before the exception propagates.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                Globals.UnPack(reader, out this.transformParams);
                base.Parsed = ParsedStatus.Complete;
                return;
            }
            catch (System.Exception)
            {
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }

    /// <summary>
    /// Client event with code 2 on interface 38, holding five fields: a Pose, a distance
    /// measurement, a second Pose, a temperature and a movement status. Unlike the other messages
    /// in this file, it declares no ToBinaryStream or ParseBinaryStream override of its own.
    /// </summary>
    [ClientEvent]
    class TelescopeToInstrumentTransformEvent : DeviceEventFromClient<TelescopeToInstrumentTransformEvent>
    {
        private Pose transformParams;
        private DistanceMeasurement distance;
        private Pose edmTransformParams;
        private Temperature temperature;
        private MovementStatus movementStatus;
        /// <summary>
        /// Object fields get fresh empty instances, while movementStatus starts at Unknown rather
        /// than the enum's zero value.
        /// </summary>
        public TelescopeToInstrumentTransformEvent()
        {
            transformParams = new Pose();
            distance = new DistanceMeasurement();
            edmTransformParams = new Pose();
            temperature = new Temperature();
            movementStatus = MovementStatus.Unknown;
        }
        /// <summary>
        /// Stores the five arguments as given, without validation.
        /// </summary>
        public TelescopeToInstrumentTransformEvent(Pose transformParams, DistanceMeasurement distance, Pose edmTransformParams, Temperature temperature, MovementStatus movementStatus)
        {
            this.transformParams = transformParams;
            this.distance = distance;
            this.edmTransformParams = edmTransformParams;
            this.temperature = temperature;
            this.movementStatus = movementStatus;
        }
        public Pose TransformParams { get { return transformParams; } set { transformParams = value; } }
        public DistanceMeasurement Distance { get { return distance; } set { distance = value; } }
        public Pose EdmTransformParams { get { return edmTransformParams; } set { edmTransformParams = value; } }
        public Temperature Temperature { get { return temperature; } set { temperature = value; } }
        public MovementStatus MovementStatus { get { return movementStatus; } set { movementStatus = value; } }
        /// <summary>
        /// Code 2 follows the code 1 used by the obsolete transform event on the same interface 38,
        /// so the two are told apart by code alone.
        /// </summary>
        public const byte EventCode = 2;
        public override byte Func_Id { get { return EventCode; } }
        [DefaultValue(false)]
        public override bool IsInternal
        {
            get { return false; }
        }
        public override string Func_Name { get { return "TelescopeToInstrumentTransform"; } }
        public override byte Func_InterfaceId { get { return 38; } }
    }
}
