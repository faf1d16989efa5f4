/*
 * Defines request and response message classes for seven supervisor functions, numbered 35 to 41.
 * Each pair shares one Id and one function name. Every class reports fixed metadata through
 * overrides of its DeviceRequest or DeviceResponse base: the function number, the name, interface
 * id 255, a default timeout, and IsInternal false. ToBinaryStream writes the fields in declaration
 * order by calling each field's own ToBinaryStream. Where a ParseBinaryStream exists, it reads the
 * fields back in that same order with Globals.UnPack, then sets Parsed to Complete, or sets it to
 * Failed and rethrows. The classes share no state, and the pairs numbered 40 and 41 are marked
 * Obsolete.
 */
using System;
using System.IO;
using Brimeto.Core.DeviceCommon;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.Supervisor
{
    /// <summary>
    /// Request for function 35. Its payload is a TU8 device type followed by a TU32 device serial,
    /// written in that order. The class only writes itself and does not override ParseBinaryStream.
    /// Its response class below uses the same Id, 35.
    /// </summary>
    [Request]
    internal class ReadDeviceTraceSettings_Request : DeviceRequest<ReadDeviceTraceSettings_Request>
    {
        /// <summary>
        /// The parameterless constructor sets this to a new TU8. The two-argument constructor sets
        /// it to whatever instance the caller passes.
        /// </summary>
        private TU8 _deviceType;

        /// <summary>
        /// Written second, directly after the device type. Swapping the two writes would change the
        /// byte layout the receiver sees.
        /// </summary>
        private TU32 _deviceSerial;

        /// <summary>
        /// Func_Id returns this Id.
        /// </summary>
        public const byte Id = 35;

        public TU8 DeviceType
        {
            get
            {
                return this._deviceType;
            }
            set
            {
                this._deviceType = value;
            }
        }

        public TU32 DeviceSerial
        {
            get
            {
                return this._deviceSerial;
            }
            set
            {
                this._deviceSerial = value;
            }
        }

        /// <summary>
        /// Creates fresh TU8 and TU32 instances so that ToBinaryStream can run without any property
        /// being set first. The values those instances start with are defined by TU8 and TU32, not
        /// here.
        /// </summary>
        public ReadDeviceTraceSettings_Request()
        {
            this._deviceType = new TU8();
            this._deviceSerial = new TU32();
        }

        /// <summary>
        /// Stores the given instances exactly as passed, with no copy made in this constructor. A
        /// null argument is stored as null.
        /// </summary>
        public ReadDeviceTraceSettings_Request(TU8 deviceType, TU32 deviceSerial)
        {
            this._deviceType = deviceType;
            this._deviceSerial = deviceSerial;
        }

        /// <summary>
        /// DefaultValue only adds metadata for System.ComponentModel tooling. The getter returns
        /// false regardless, and every class in this file does the same.
        /// </summary>
        [System.ComponentModel.DefaultValue(false)]
        public override bool IsInternal
        {
            get
            {
                return false;
            }
        }

        /// <summary>
        /// Returns the constant 35. The response class returns the same number, which is what ties
        /// the two classes to one function.
        /// </summary>
        public override byte Func_Id
        {
            get
            {
                return Id;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "ReadDeviceTraceSettings";
            }
        }

        /// <summary>
        /// byte.MaxValue, which is 255. Every request and response in this file returns this same
        /// interface id.
        /// </summary>
        public override byte Func_InterfaceId
        {
            get
            {
                return byte.MaxValue;
            }
        }

        /// <summary>
        /// The int literal 5 becomes a TU16 through an implicit conversion that TU16 must define.
        /// Functions 35 to 38 use 5, function 39 uses 3, and functions 40 and 41 use 2.
        /// </summary>
        public override TU16 DefaultTimeOut
        {
            get
            {
                return 5;
            }
        }

        /// <summary>
        /// Writes the device type first, then the serial, into the same writer. Nothing else goes
        /// into the payload.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                this._deviceType.ToBinaryStream(writer);
                this._deviceSerial.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                // A bare throw rethrows the caught exception with its original stack trace.
                // Nothing is logged, wrapped or changed on the way out.
                throw;
            }
        }
    }
    /// <summary>
    /// Response to function 35. Its entire payload is one TArray of DeviceTraceChannelSettings.
    /// </summary>
    [Response]
    internal class ReadDeviceTraceSettings_Response : DeviceResponse<ReadDeviceTraceSettings_Response>
    {
        /// <summary>
        /// The parameterless constructor starts this as an empty TArray. ParseBinaryStream replaces
        /// it with the array that UnPack reads.
        /// </summary>
        private TArray<DeviceTraceChannelSettings> _deviceTraceChannelSettings;

        public const byte Id = 35;

        /// <summary>
        /// Exposes the TArray field as a plain DeviceTraceChannelSettings array. The getter and
        /// setter compile only because TArray defines implicit conversions to and from T[]. Whether
        /// those conversions copy the elements is decided by TArray.
        /// </summary>
        public DeviceTraceChannelSettings[] DeviceTraceChannelSettings
        {
            get
            {
                return this._deviceTraceChannelSettings;
            }
            set
            {
                this._deviceTraceChannelSettings = value;
            }
        }

        /// <summary>
        /// Starting from an empty TArray means that calling ToBinaryStream before any parse writes
        /// an empty array rather than hitting a null field.
        /// </summary>
        public ReadDeviceTraceSettings_Response()
        {
            this._deviceTraceChannelSettings = new TArray<DeviceTraceChannelSettings>();
        }

        /// <summary>
        /// Keeps the caller's TArray instance as it is. A null argument is stored as null.
        /// </summary>
        public ReadDeviceTraceSettings_Response(TArray<DeviceTraceChannelSettings> deviceTraceChannelSettings)
        {
            this._deviceTraceChannelSettings = deviceTraceChannelSettings;
        }

        [System.ComponentModel.DefaultValue(false)]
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
                return Id;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "ReadDeviceTraceSettings";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return byte.MaxValue;
            }
        }

        public override TU16 DefaultTimeOut
        {
            get
            {
                return 5;
            }
        }

        /// <summary>
        /// Writes exactly the one field that ParseBinaryStream reads, so the write layout and the
        /// parse layout match.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                this._deviceTraceChannelSettings.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// Reads the whole payload as one TArray through Globals.UnPack, which assigns the field
        /// through its out parameter. Parsed becomes Complete only after UnPack has returned.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                Globals.UnPack<TArray<DeviceTraceChannelSettings>>(reader, out this._deviceTraceChannelSettings);
                this.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Setting Failed before rethrowing lets a caller that catches the exception still
                // see through Parsed that this parse did not finish.
                this.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
    /// <summary>
    /// Request for function 36. Its payload is the device type and serial, as in function 35,
    /// followed by a TU16 trace channel. The class only writes itself and does not override
    /// ParseBinaryStream.
    /// </summary>
    [Request]
    internal class DeviceTraceMaskBitInformation_Request : DeviceRequest<DeviceTraceMaskBitInformation_Request>
    {
        private TU8 _deviceType;

        private TU32 _deviceSerial;

        /// <summary>
        /// Written third, after the type and the serial. The parameterless constructor starts it as
        /// a new TU16.
        /// </summary>
        private TU16 _traceChannel;

        public const byte Id = 36;

        public TU8 DeviceType
        {
            get
            {
                return this._deviceType;
            }
            set
            {
                this._deviceType = value;
            }
        }

        public TU32 DeviceSerial
        {
            get
            {
                return this._deviceSerial;
            }
            set
            {
                this._deviceSerial = value;
            }
        }

        public TU16 TraceChannel
        {
            get
            {
                return this._traceChannel;
            }
            set
            {
                this._traceChannel = value;
            }
        }

        /// <summary>
        /// Creates fresh value instances for all three fields, so the request can be written with
        /// nothing set.
        /// </summary>
        public DeviceTraceMaskBitInformation_Request()
        {
            this._deviceType = new TU8();
            this._deviceSerial = new TU32();
            this._traceChannel = new TU16();
        }

        /// <summary>
        /// The three arguments are stored as given, in the same order in which ToBinaryStream later
        /// writes them.
        /// </summary>
        public DeviceTraceMaskBitInformation_Request(TU8 deviceType, TU32 deviceSerial, TU16 traceChannel)
        {
            this._deviceType = deviceType;
            this._deviceSerial = deviceSerial;
            this._traceChannel = traceChannel;
        }

        [System.ComponentModel.DefaultValue(false)]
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
                return Id;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "DeviceTraceMaskBitInformation";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return byte.MaxValue;
            }
        }

        public override TU16 DefaultTimeOut
        {
            get
            {
                return 5;
            }
        }

        /// <summary>
        /// Payload order is device type, then serial, then trace channel. Each field writes itself
        /// into the shared writer.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                this._deviceType.ToBinaryStream(writer);
                this._deviceSerial.ToBinaryStream(writer);
                this._traceChannel.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            }
        }
    }
    /// <summary>
    /// Response to function 36. Its only payload is one TArray of TraceBitInformation.
    /// </summary>
    [Response]
    internal class DeviceTraceMaskBitInformation_Response : DeviceResponse<DeviceTraceMaskBitInformation_Response>
    {
        private TArray<TraceBitInformation> _bitDescriptionList;

        public const byte Id = 36;

        /// <summary>
        /// Like the other array properties in this file, this relies on implicit conversions
        /// between TArray&lt;TraceBitInformation&gt; and TraceBitInformation[].
        /// </summary>
        public TraceBitInformation[] BitDescriptionList
        {
            get
            {
                return this._bitDescriptionList;
            }
            set
            {
                this._bitDescriptionList = value;
            }
        }

        /// <summary>
        /// An empty TArray by default, so ToBinaryStream has an array to write before any parse has
        /// happened.
        /// </summary>
        public DeviceTraceMaskBitInformation_Response()
        {
            this._bitDescriptionList = new TArray<TraceBitInformation>();
        }

        public DeviceTraceMaskBitInformation_Response(TArray<TraceBitInformation> bitDescriptionList)
        {
            this._bitDescriptionList = bitDescriptionList;
        }

        [System.ComponentModel.DefaultValue(false)]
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
                return Id;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "DeviceTraceMaskBitInformation";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return byte.MaxValue;
            }
        }

        public override TU16 DefaultTimeOut
        {
            get
            {
                return 5;
            }
        }

        /// <summary>
        /// Writes the single array that ParseBinaryStream reads back.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                this._bitDescriptionList.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// UnPack reads one TArray of TraceBitInformation and overwrites the field. Parsed is set
        /// to Complete after that, or to Failed if anything throws.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                Globals.UnPack<TArray<TraceBitInformation>>(reader, out this._bitDescriptionList);
                this.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                this.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
    /// <summary>
    /// Request for function 37. Its payload is the device type and serial followed by a TArray of
    /// TraceStoreStartSetting, written last. The class only writes itself.
    /// </summary>
    [Request]
    internal class StoreDeviceTraceStartSettings_Request : DeviceRequest<StoreDeviceTraceStartSettings_Request>
    {
        private TU8 _deviceType;

        private TU32 _deviceSerial;

        /// <summary>
        /// Holds the list of settings sent with the request. By default it is an empty TArray,
        /// never null.
        /// </summary>
        private TArray<TraceStoreStartSetting> _traceStoreStartSettings;

        public const byte Id = 37;

        public TU8 DeviceType
        {
            get
            {
                return this._deviceType;
            }
            set
            {
                this._deviceType = value;
            }
        }

        public TU32 DeviceSerial
        {
            get
            {
                return this._deviceSerial;
            }
            set
            {
                this._deviceSerial = value;
            }
        }

        /// <summary>
        /// Assigning a TraceStoreStartSetting array here goes through TArray's implicit conversion
        /// from T[].
        /// </summary>
        public TraceStoreStartSetting[] TraceStoreStartSettings
        {
            get
            {
                return this._traceStoreStartSettings;
            }
            set
            {
                this._traceStoreStartSettings = value;
            }
        }

        /// <summary>
        /// With no settings supplied, the request still writes the type, the serial and an empty
        /// array, in that order.
        /// </summary>
        public StoreDeviceTraceStartSettings_Request()
        {
            this._deviceType = new TU8();
            this._deviceSerial = new TU32();
            this._traceStoreStartSettings = new TArray<TraceStoreStartSetting>();
        }

        /// <summary>
        /// Stores all three given instances as they are. A null array argument is kept as null.
        /// </summary>
        public StoreDeviceTraceStartSettings_Request(TU8 deviceType, TU32 deviceSerial, TArray<TraceStoreStartSetting> traceStoreStartSettings)
        {
            this._deviceType = deviceType;
            this._deviceSerial = deviceSerial;
            this._traceStoreStartSettings = traceStoreStartSettings;
        }

        [System.ComponentModel.DefaultValue(false)]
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
                return Id;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "StoreDeviceTraceStartSettings";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return byte.MaxValue;
            }
        }

        public override TU16 DefaultTimeOut
        {
            get
            {
                return 5;
            }
        }

        /// <summary>
        /// Writes type, serial and settings array in that order. How the array encodes its element
        /// count is left to TArray's own ToBinaryStream.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                this._deviceType.ToBinaryStream(writer);
                this._deviceSerial.ToBinaryStream(writer);
                this._traceStoreStartSettings.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            }
        }
    }
    /// <summary>
    /// Response to function 37. It has no fields, so it carries nothing beyond its function
    /// identity.
    /// </summary>
    [Response]
    internal class StoreDeviceTraceStartSettings_Response : DeviceResponse<StoreDeviceTraceStartSettings_Response>
    {
        public const byte Id = 37;

        public StoreDeviceTraceStartSettings_Response()
        {
        }

        [System.ComponentModel.DefaultValue(false)]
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
                return Id;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "StoreDeviceTraceStartSettings";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return byte.MaxValue;
            }
        }

        public override TU16 DefaultTimeOut
        {
            get
            {
                return 5;
            }
        }

        /// <summary>
        /// The body is empty, so this response writes zero bytes.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
        }

        /// <summary>
        /// Reads nothing from the reader and sets Parsed to Complete. Any payload bytes stay unread
        /// in the reader.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                this.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                this.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
    /// <summary>
    /// Request for function 38, with the same type-and-serial payload as function 35. Unlike the
    /// requests for functions 35 to 37, it also overrides ParseBinaryStream.
    /// </summary>
    [Request]
    internal class ClearDeviceStoredTraceSettings_Request : DeviceRequest<ClearDeviceStoredTraceSettings_Request>
    {
        private TU8 _deviceType;

        private TU32 _deviceSerial;

        public const byte Id = 38;

        public TU8 DeviceType
        {
            get
            {
                return this._deviceType;
            }
            set
            {
                this._deviceType = value;
            }
        }

        public TU32 DeviceSerial
        {
            get
            {
                return this._deviceSerial;
            }
            set
            {
                this._deviceSerial = value;
            }
        }

        /// <summary>
        /// Fresh TU8 and TU32 instances keep both fields non-null for ToBinaryStream.
        /// </summary>
        public ClearDeviceStoredTraceSettings_Request()
        {
            this._deviceType = new TU8();
            this._deviceSerial = new TU32();
        }

        /// <summary>
        /// The given type and serial are stored without being copied.
        /// </summary>
        public ClearDeviceStoredTraceSettings_Request(TU8 deviceType, TU32 deviceSerial)
        {
            this._deviceType = deviceType;
            this._deviceSerial = deviceSerial;
        }

        [System.ComponentModel.DefaultValue(false)]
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
                return Id;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "ClearDeviceStoredTraceSettings";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return byte.MaxValue;
            }
        }

        public override TU16 DefaultTimeOut
        {
            get
            {
                return 5;
            }
        }

        /// <summary>
        /// Writes the device type, then the serial. ParseBinaryStream below reads them in this same
        /// order.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                this._deviceType.ToBinaryStream(writer);
                this._deviceSerial.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// Reads the type first and the serial second, mirroring ToBinaryStream. So a stream
        /// written by one instance parses into another instance with equal field values, as long as
        /// TU8 and TU32 read what they write.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                Globals.UnPack<TU8>(reader, out this._deviceType);
                Globals.UnPack<TU32>(reader, out this._deviceSerial);
                this.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // If either UnPack call throws, Parsed becomes Failed and the exception
                // propagates. The device type may already have been replaced by then.
                this.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
    /// <summary>
    /// Response to function 38. It has no payload in either direction.
    /// </summary>
    [Response]
    internal class ClearDeviceStoredTraceSettings_Response : DeviceResponse<ClearDeviceStoredTraceSettings_Response>
    {
        public const byte Id = 38;

        public ClearDeviceStoredTraceSettings_Response()
        {
        }

        [System.ComponentModel.DefaultValue(false)]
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
                return Id;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "ClearDeviceStoredTraceSettings";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return byte.MaxValue;
            }
        }

        public override TU16 DefaultTimeOut
        {
            get
            {
                return 5;
            }
        }

        /// <summary>
        /// Writes nothing, so the serialized response is empty.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
        }

        /// <summary>
        /// Marks the parse Complete without reading from the reader.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                this.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                this.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
    /// <summary>
    /// Request for function 39. Its only payload is a LinkTypes filter value, which is encoded
    /// through CalrivoSerializeRoot rather than a T-type wrapper.
    /// </summary>
    [Request]
    internal class GetLinkAdapters_Request : DeviceRequest<GetLinkAdapters_Request>
    {
        /// <summary>
        /// A plain enum field. It is LinkTypes.Any unless set through the constructor or the
        /// property.
        /// </summary>
        private LinkTypes _filter;

        public const byte Id = 39;

        public LinkTypes Filter
        {
            get
            {
                return this._filter;
            }
            set
            {
                this._filter = value;
            }
        }

        /// <summary>
        /// LinkTypes.Any is the value written when the caller gives no filter.
        /// </summary>
        public GetLinkAdapters_Request()
        {
            this._filter = LinkTypes.Any;
        }

        public GetLinkAdapters_Request(LinkTypes filter)
        {
            this._filter = filter;
        }

        [System.ComponentModel.DefaultValue(false)]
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
                return Id;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "GetLinkAdapters";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return byte.MaxValue;
            }
        }

        /// <summary>
        /// Function 39 uses 3, while functions 35 to 38 use 5 and functions 40 and 41 use 2.
        /// </summary>
        public override TU16 DefaultTimeOut
        {
            get
            {
                return 3;
            }
        }

        /// <summary>
        /// CalrivoSerializeRoot.WriteEnum decides how the enum is encoded on the stream.
        /// ParseBinaryStream must use the matching ReadEnum.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                CalrivoSerializeRoot.WriteEnum<LinkTypes>(this._filter, writer);
            }
            catch (Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// Reads the filter back with ReadEnum, the counterpart of the WriteEnum call in
        /// ToBinaryStream.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // Casting a number to LinkTypes never fails in C#. A read value that matches no
                // named member still becomes the filter without any error.
                this._filter = (LinkTypes)CalrivoSerializeRoot.ReadEnum<LinkTypes>(reader);
                this.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                this.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
    /// <summary>
    /// Response to function 39. Its payload is one TArray of LinkTypeInstance.
    /// </summary>
    [Response]
    internal class GetLinkAdapters_Response : DeviceResponse<GetLinkAdapters_Response>
    {
        /// <summary>
        /// Empty by default. ParseBinaryStream replaces it with the array read by UnPack.
        /// </summary>
        private TArray<LinkTypeInstance> _adapters;

        public const byte Id = 39;

        public LinkTypeInstance[] Adapters
        {
            get
            {
                return this._adapters;
            }
            set
            {
                this._adapters = value;
            }
        }

        /// <summary>
        /// Starting with an empty TArray means that writing a fresh response produces an empty
        /// array.
        /// </summary>
        public GetLinkAdapters_Response()
        {
            this._adapters = new TArray<LinkTypeInstance>();
        }

        public GetLinkAdapters_Response(TArray<LinkTypeInstance> adapters)
        {
            this._adapters = adapters;
        }

        [System.ComponentModel.DefaultValue(false)]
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
                return Id;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "GetLinkAdapters";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return byte.MaxValue;
            }
        }

        public override TU16 DefaultTimeOut
        {
            get
            {
                return 3;
            }
        }

        /// <summary>
        /// Writes the one adapters array, the same layout that ParseBinaryStream reads.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                this._adapters.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// UnPack fills the adapters array from the reader, after which Parsed is set to Complete.
        /// On an exception, Parsed becomes Failed and the exception is rethrown.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                Globals.UnPack<TArray<LinkTypeInstance>>(reader, out this._adapters);
                this.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                this.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
    /// <summary>
    /// Obsolete request for function 40, so the compiler warns wherever it is used. Its payload is
    /// one TArray of LinkTypeWrap, and it can both write and parse itself.
    /// </summary>
    [Request]
    [Obsolete]
    internal class SetActiveRadio_Request : DeviceRequest<SetActiveRadio_Request>
    {
        /// <summary>
        /// Empty by default. The same element type, LinkTypeWrap, comes back in the response to
        /// function 41.
        /// </summary>
        private TArray<LinkTypeWrap> _radios;

        public const byte Id = 40;

        public LinkTypeWrap[] Radios
        {
            get
            {
                return this._radios;
            }
            set
            {
                this._radios = value;
            }
        }

        public SetActiveRadio_Request()
        {
            this._radios = new TArray<LinkTypeWrap>();
        }

        public SetActiveRadio_Request(TArray<LinkTypeWrap> radios)
        {
            this._radios = radios;
        }

        [System.ComponentModel.DefaultValue(false)]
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
                return Id;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "SetActiveRadio";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return byte.MaxValue;
            }
        }

        /// <summary>
        /// Functions 40 and 41 use 2, the lowest default timeout in this file.
        /// </summary>
        public override TU16 DefaultTimeOut
        {
            get
            {
                return 2;
            }
        }

        /// <summary>
        /// Writes only the radios array.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                this._radios.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// Reads the radios array that ToBinaryStream writes. Parsed records whether that read
        /// finished.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                Globals.UnPack<TArray<LinkTypeWrap>>(reader, out this._radios);
                this.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                this.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
    /// <summary>
    /// Obsolete response to function 40. It has no fields and no payload.
    /// </summary>
    [Response]
    [Obsolete]
    internal class SetActiveRadio_Response : DeviceResponse<SetActiveRadio_Response>
    {
        public const byte Id = 40;

        public SetActiveRadio_Response()
        {
        }

        [System.ComponentModel.DefaultValue(false)]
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
                return Id;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "SetActiveRadio";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return byte.MaxValue;
            }
        }

        public override TU16 DefaultTimeOut
        {
            get
            {
                return 2;
            }
        }

        /// <summary>
        /// Writes zero bytes.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
        }

        /// <summary>
        /// Sets Parsed to Complete without reading anything.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                this.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                this.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
    /// <summary>
    /// Obsolete request for function 41. It has no fields, so writing produces nothing and parsing
    /// reads nothing.
    /// </summary>
    [Request]
    [Obsolete]
    internal class GetActiveRadio_Request : DeviceRequest<GetActiveRadio_Request>
    {
        public const byte Id = 41;

        public GetActiveRadio_Request()
        {
        }

        [System.ComponentModel.DefaultValue(false)]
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
                return Id;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "GetActiveRadio";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return byte.MaxValue;
            }
        }

        public override TU16 DefaultTimeOut
        {
            get
            {
                return 2;
            }
        }

        /// <summary>
        /// The empty body makes the request payload zero bytes long.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
        }

        /// <summary>
        /// Always marks the parse Complete, because there is nothing to read.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                this.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                this.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
    /// <summary>
    /// Obsolete response to function 41. It returns one TArray of LinkTypeWrap, the same element
    /// type that the request for function 40 sends.
    /// </summary>
    [Response]
    [Obsolete]
    internal class GetActiveRadio_Response : DeviceResponse<GetActiveRadio_Response>
    {
        private TArray<LinkTypeWrap> _radios;

        public const byte Id = 41;

        public LinkTypeWrap[] Radios
        {
            get
            {
                return this._radios;
            }
            set
            {
                this._radios = value;
            }
        }

        /// <summary>
        /// An empty TArray by default, so the response can be written before any parse.
        /// </summary>
        public GetActiveRadio_Response()
        {
            this._radios = new TArray<LinkTypeWrap>();
        }

        /// <summary>
        /// Keeps the given TArray instance without copying it. A null argument is stored as null.
        /// </summary>
        public GetActiveRadio_Response(TArray<LinkTypeWrap> radios)
        {
            this._radios = radios;
        }

        [System.ComponentModel.DefaultValue(false)]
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
                return Id;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "GetActiveRadio";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return byte.MaxValue;
            }
        }

        public override TU16 DefaultTimeOut
        {
            get
            {
                return 2;
            }
        }

        /// <summary>
        /// Writes the single radios array that ParseBinaryStream expects.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                this._radios.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// UnPack reads the radios array and replaces the field, after which Parsed becomes
        /// Complete. Any exception sets Parsed to Failed and is rethrown.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                Globals.UnPack<TArray<LinkTypeWrap>>(reader, out this._radios);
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
