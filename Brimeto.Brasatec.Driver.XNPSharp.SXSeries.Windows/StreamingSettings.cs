/*
 * Defines a camera zoom variable, an encoder settings record and four request/response message
 * pairs (register write, register read, debug task, stability test). Each message exposes fixed
 * identifiers (function id, function name, interface id, default timeout) and packs or unpacks its
 * body as a flat binary sequence. Enum fields go through CalrivoSerializeRoot.WriteEnum/ReadEnum,
 * and the other fields use their own ToBinaryStream and Globals.UnPack. Each parser reads fields
 * in the order its writer emits them, so a field added, removed or reordered on one side must be
 * matched on the other. Parsers set Parsed on both the normal and the exception path and rethrow
 * any exception to the caller.
 */
namespace DeviceMessages
{
    #region Namespaces

    using System;
    using System.ComponentModel;
    using System.IO;
    using Brimeto.Types;
    using Brimeto.Types.Devices;

    #endregion Namespaces

    #region Variables

    /// <summary>
    /// Camera zoom level properties variable.
    /// </summary>
    [Variable]
    internal class ZoomLevelVariable : VariableType
    {
        // Members
        private TArray<CameraZoomSettings> m_arrayProperties;

        /// <summary>
        /// Variable ID
        /// </summary>
        public const ushort ZoomVariableId = 6985;

        // Constructors
        public ZoomLevelVariable()
        {
            // Starts with an empty array rather than null. Equals and ToBinaryStream call methods
            // on this field and would throw on a null reference.
            this.m_arrayProperties = new TArray<CameraZoomSettings>();
        }

        /// <summary>
        /// Stores the given array as is with no null check. Passing null here means later Equals or
        /// ToBinaryStream calls dereference null and throw.
        /// </summary>
        public ZoomLevelVariable(TArray<CameraZoomSettings> cameraZoomLevelProperties)
        {
            this.m_arrayProperties = cameraZoomLevelProperties;
        }

        // Properties
        public CameraZoomSettings[] ZoomLevels
        {
            // The backing field is a TArray while the property type is CameraZoomSettings[]. Both
            // accessors therefore depend on conversions between the two that TArray supplies.
            get
            {
                return this.m_arrayProperties;
            }
            set
            {
                this.m_arrayProperties = value;
            }
        }

        /// <summary>
        /// Gets the Variable ID.
        /// </summary>
        public override UInt16 Variable_Id
        {
            // Returns the public constant, so code can match this variable by id without creating
            // an instance.
            get
            {
                return ZoomLevelVariable.ZoomVariableId;
            }
        }

        /// <summary>
        /// Gets the Category ID.
        /// </summary>
        public override UInt16 Category
        {
            get
            {
                // A fixed category number that is returned for every instance.
                return 2;
            }
        }

        // Interface this variable is for.
        public override byte Func_InterfaceId
        {
            get
            {
                // This variable reports interface id 27, while every message class below reports
                // 51.
                return 27;
            }
        }

        /// <summary>
        /// A constant hash keeps the hash contract with the content-based Equals, because equal
        /// objects always hash alike. All instances therefore share one bucket in hashed
        /// collections.
        /// </summary>
        public override int GetHashCode()
        {
            return 0;
        }

        public override bool Equals(object obj)
        {
            if (obj == null)
            {
                return false;
            }

            // Matches only the exact type, so a subclass instance is never equal through this
            // branch. Any other type falls through to base.Equals.
            if (obj.GetType() == typeof(ZoomLevelVariable))
            {
                ZoomLevelVariable value = ((ZoomLevelVariable)(obj));
                // The result rests entirely on TArray's own Equals for the two arrays. A null
                // field in this instance throws here instead of returning false.
                if (!this.m_arrayProperties.Equals(value.m_arrayProperties))
                {
                    return false;
                }

                return true;
            }

            return base.Equals(obj);
        }

        /// <summary>
        /// Casting to object in the null checks below keeps the comparison from re-entering this
        /// operator and recursing.
        /// </summary>
        public static bool operator ==(ZoomLevelVariable a, ZoomLevelVariable b)
        {
            // If both are null, or both are same instance, return true.
            if (System.Object.ReferenceEquals(a, b))
            {
                return true;
            }

            // If one is null, but not both, return false.
            if (((object)a == null) || ((object)b == null))
            {
                return false;
            }

            // By this point a and b are both non-null, so Equals gets a real object and never
            // takes its null branch.
            return a.Equals(b);
        }

        public static bool operator !=(ZoomLevelVariable a, ZoomLevelVariable b)
        {
            return !(a == b);
        }

        // Methods
        /// <summary>
        /// A function that packs a binary message ready to be sent by the system.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // Writes only the zoom array. No id or category is written here, so framing is
                // left to whoever calls this method.
                this.m_arrayProperties.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// A function that takes a binary stream which then unpacks the binary message
        /// into values.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // UnPack assigns the field through an out parameter, replacing the existing array
                // with a newly read one rather than filling it in place.
                Globals.UnPack(reader, out this.m_arrayProperties);
                this.Parsed = ParsedStatus.Failed;
            }
            catch (Exception)
            {
                // Marks the instance before rethrowing, so a caller that catches the exception can
                // still inspect Parsed on this object.
                this.Parsed = ParsedStatus.Failed;

                // Continue to pass up the exception stack.
                throw;
            }
        }
    }

    #endregion Variables

    #region Data Types

    /// <summary>
    /// A Structure to represent one instance of camera video encoder settings.  It is strictly data, no method should be associated with it.
    /// </summary>
    [Data]
    internal class EncoderSettings : DeviceValueType
    {
        /// <summary>
        /// Data type ID.
        /// </summary>
        public const ushort SettingsTypeId = 13057;

        #region Members

        /// <summary>
        /// Backs InternalGopControl and is set from the constructor argument named
        /// internalGopControl.
        /// </summary>
        private TBool m_quantumControl;
        private TS32 m_frameGopSize;
        private TS32 m_quantumMin;
        private TS32 m_quantumMax;
        private TS32 m_intraSizeThreshold;
        private TS32 m_currentQuantum;
        private TBool m_blurFilter;

        #endregion Members

        #region Constructors

        /// <summary>
        /// Defaults are: control on, GOP size 100, quantum range 35 to 40, intra size threshold
        /// 25000, current quantum 35 and blur filter on. The current quantum starts at the range
        /// minimum (35 ≤ 35 ≤ 40). Neither the constructors nor the setters check that any later
        /// values keep within that range.
        /// </summary>
        public EncoderSettings()
        {
            this.m_quantumControl = new TBool(true);
            this.m_frameGopSize = new TS32(100);
            this.m_quantumMin = new TS32(35);
            this.m_quantumMax = new TS32(40);
            this.m_intraSizeThreshold = new TS32(25000);
            this.m_currentQuantum = new TS32(35);
            this.m_blurFilter = new TBool(true);
        }

        /// <summary>
        /// A constructor, for initializing the value
        /// </summary>
        public EncoderSettings(
            TBool internalGopControl,
            TS32 frameGopSize,
            TS32 quantumMin,
            TS32 quantumMax,
            TS32 intraSizeThreshold,
            TS32 currentQuantum,
            TBool enableBlurFilter)
        {
            // Each argument is stored as given, with no null or range checks on any of the seven
            // values.
            this.m_quantumControl = internalGopControl;
            this.m_frameGopSize = frameGopSize;
            this.m_quantumMin = quantumMin;
            this.m_quantumMax = quantumMax;
            this.m_intraSizeThreshold = intraSizeThreshold;
            this.m_currentQuantum = currentQuantum;
            this.m_blurFilter = enableBlurFilter;
        }

        #endregion Constructors

        #region Properties

        public TBool InternalGopControl
        {
            get
            {
                return this.m_quantumControl;
            }

            set
            {
                this.m_quantumControl = value;
            }
        }

        public TS32 FrameGopSize
        {
            get
            {
                return this.m_frameGopSize;
            }

            set
            {
                this.m_frameGopSize = value;
            }
        }

        public TS32 QuantumMin
        {
            get
            {
                return this.m_quantumMin;
            }

            set
            {
                this.m_quantumMin = value;
            }
        }

        public TS32 QuantumMax
        {
            get
            {
                return this.m_quantumMax;
            }

            set
            {
                this.m_quantumMax = value;
            }
        }

        public TS32 IntraSizeThreshold
        {
            get
            {
                return this.m_intraSizeThreshold;
            }

            set
            {
                this.m_intraSizeThreshold = value;
            }
        }

        public TS32 CurrentQuantum
        {
            get
            {
                return this.m_currentQuantum;
            }

            set
            {
                this.m_currentQuantum = value;
            }
        }

        public TBool EnableBlurFilter
        {
            get
            {
                return this.m_blurFilter;
            }

            set
            {
                this.m_blurFilter = value;
            }
        }

        /// <summary>
        /// Gets the DataType ID.
        /// </summary>
        public override UInt16 Type_Id
        {
            get
            {
                // Returns the public type id constant, so instances can be identified by type
                // without reflection.
                return EncoderSettings.SettingsTypeId;
            }
        }

        #endregion Properties

        #region Methods

        /// <summary>
        /// Same constant hash as ZoomLevelVariable, which stays consistent with the field-by-field
        /// Equals below.
        /// </summary>
        public override int GetHashCode()
        {
            return 0;
        }

        public override bool Equals(object obj)
        {
            if (obj == null)
            {
                return false;
            }

            // Compares all seven fields in declaration order and returns false at the first one
            // that differs. For example, two defaults that differ only in blur filter pass six
            // checks and fail on the last.
            if (obj.GetType() == typeof(EncoderSettings))
            {
                EncoderSettings value = ((EncoderSettings)(obj));
                if (!this.m_quantumControl.Equals(value.m_quantumControl))
                {
                    return false;
                }

                if (!this.m_frameGopSize.Equals(value.m_frameGopSize))
                {
                    return false;
                }

                if (!this.m_quantumMin.Equals(value.m_quantumMin))
                {
                    return false;
                }

                if (!this.m_quantumMax.Equals(value.m_quantumMax))
                {
                    return false;
                }

                if (!this.m_intraSizeThreshold.Equals(value.m_intraSizeThreshold))
                {
                    return false;
                }

                if (!this.m_currentQuantum.Equals(value.m_currentQuantum))
                {
                    return false;
                }

                if (!this.m_blurFilter.Equals(value.m_blurFilter))
                {
                    return false;
                }

                return true;
            }

            return base.Equals(obj);
        }

        /// <summary>
        /// Same null handling as the zoom variable operator: two nulls or the same reference are
        /// equal, and exactly one null is unequal.
        /// </summary>
        public static bool operator ==(EncoderSettings a, EncoderSettings b)
        {
            // If both are null, or both are same instance, return true.
            if (System.Object.ReferenceEquals(a, b))
            {
                return true;
            }

            // If one is null, but not both, return false.
            if (((object)a == null) || ((object)b == null))
            {
                return false;
            }

            return a.Equals(b);
        }

        public static bool operator !=(EncoderSettings a, EncoderSettings b)
        {
            return !(a == b);
        }

        #endregion Methods
    }

    #endregion Data Types

    #region Request and Response Messages

    #region WriteRegister

    /// <summary>
    /// WriteRegister Request.
    /// </summary>
    [Request]
    internal class WriteRegisterRequest : DeviceRequest<WriteRegisterRequest>
    {
        /// <summary>
        /// Function id.
        /// </summary>
        public const byte WriteRegisterCommandId = 1;

        // Members
        private Sensor m_cameraId;
        /// <summary>
        /// The single payload value that this request carries after the sensor id.
        /// </summary>
        private RegisterDataValue m_dataRegisterPair;

        // Constructors
        public WriteRegisterRequest()
        {
            // Defaults to Sensor.None and a fresh RegisterDataValue, so ToBinaryStream works on a
            // parameterless instance without a null payload.
            this.m_cameraId = Sensor.None;
            this.m_dataRegisterPair = new RegisterDataValue();
        }

        /// <summary>
        /// Stores the given sensor and payload as is. A null payload makes ToBinaryStream throw.
        /// </summary>
        public WriteRegisterRequest(Sensor cameraId, RegisterDataValue dataRegisterPair)
        {
            this.m_cameraId = cameraId;
            this.m_dataRegisterPair = dataRegisterPair;
        }

        // Properties
        public Sensor CameraId
        {
            get
            {
                return this.m_cameraId;
            }
            set
            {
                this.m_cameraId = value;
            }
        }

        public RegisterDataValue DataRegisterPair
        {
            get
            {
                return this.m_dataRegisterPair;
            }
            set
            {
                this.m_dataRegisterPair = value;
            }
        }

        /// <summary>
        /// The DefaultValue attribute is metadata for designers and serializers only. The getter
        /// itself always returns false.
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
        /// Request and response in this pair share function id 1, interface 51 and the name
        /// WriteRegister, which ties them together as a pair.
        /// </summary>
        public override byte Func_Id
        {
            get
            {
                return WriteRegisterCommandId;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "WriteRegister";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                // Every message class here reports interface 51. They are told apart only by
                // function id: 1 write, 2 read, 3 debug, 4 stability test.
                return 51;
            }
        }

        public override TU16 DefaultTimeOut
        {
            get
            {
                // The register pairs use a timeout of 3, the debug pair 30 and the stability test
                // 120. The unit is not set here.
                return 3;
            }
        }

        // Methods
        /// <summary>
        /// A function that packs a binary message ready to be sent by the system.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // Wire order is the sensor enum first, then the register payload.
                // ParseBinaryStream below reads them back in the same order.
                CalrivoSerializeRoot.WriteEnum(this.m_cameraId, writer);
                this.m_dataRegisterPair.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// A function that takes a binary stream which then unpacks the binary message
        /// into values.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // ReadEnum is generic over the enum type, and its result is cast to Sensor before
                // it is stored.
                this.m_cameraId = (Sensor)CalrivoSerializeRoot.ReadEnum<Sensor>(reader);
                Globals.UnPack(reader, out this.m_dataRegisterPair);
                // Parsed becomes Complete only after both fields have been read. An exception in
                // either read skips this line and reaches the catch.
                this.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Records the failure before rethrowing, so the exception still reaches the caller
                // while the object shows it did not parse.
                this.Parsed = ParsedStatus.Failed;

                // Continue to pass up the exception stack.
                throw;
            }
        }
    }

    /// <summary>
    /// WriteRegister Response.
    /// </summary>
    [Response]
    internal class WriteRegisterResponse : DeviceResponse<WriteRegisterResponse>
    {
        /// <summary>
        /// Function id.
        /// </summary>
        public const byte WriteRegisterResponseId = 1;

        // Constructors
        public WriteRegisterResponse()
        {
        }

        // Properties
        [System.ComponentModel.DefaultValue(false)]
        public override bool IsInternal
        {
            get
            {
                // Same metadata and constant false as the request.
                return false;
            }
        }

        public override byte Func_Id
        {
            get
            {
                // Matches WriteRegisterCommandId (both are 1), so this response pairs with its
                // request by id.
                return WriteRegisterResponseId;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "WriteRegister";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 51;
            }
        }

        public override TU16 DefaultTimeOut
        {
            get
            {
                return 3;
            }
        }

        // Methods
        /// <summary>
        /// A function that packs a binary message ready to be sent by the system.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
        }

        /// <summary>
        /// A function that takes a binary stream which then unpacks the binary message
        /// into values.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            // The response body carries no fields, so parsing reads nothing from the reader and
            // ignores count.
            try
            {
                // Marks the response Complete without consuming any bytes from the stream.
                this.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                this.Parsed = ParsedStatus.Failed;

                // Continue to pass up the exception stack.
                throw;
            }
        }
    }

    #endregion WriteRegister

    #region ReadRegister

    /// <summary>
    /// ReadRegister Request.
    /// </summary>
    [Request]
    internal class ReadRegisterRequest : DeviceRequest<ReadRegisterRequest>
    {
        /// <summary>
        /// Function id.
        /// </summary>
        public const byte ReadRegisterCommandId = 2;

        // Members
        private Sensor m_cameraId;
        /// <summary>
        /// Same payload type as the write request. Here it is sent with the read command.
        /// </summary>
        private RegisterDataValue m_dataRegisterPair;

        // Constructors
        public ReadRegisterRequest()
        {
            // Same defaults as WriteRegisterRequest, which keep the payload non-null for packing.
            this.m_cameraId = Sensor.None;
            this.m_dataRegisterPair = new RegisterDataValue();
        }

        /// <summary>
        /// Stores the given sensor and payload without checks.
        /// </summary>
        public ReadRegisterRequest(Sensor cameraId, RegisterDataValue dataRegisterPair)
        {
            this.m_cameraId = cameraId;
            this.m_dataRegisterPair = dataRegisterPair;
        }

        // Properties
        public Sensor CameraId
        {
            get
            {
                return this.m_cameraId;
            }
            set
            {
                this.m_cameraId = value;
            }
        }

        public RegisterDataValue DataRegisterPair
        {
            get
            {
                return this.m_dataRegisterPair;
            }
            set
            {
                this.m_dataRegisterPair = value;
            }
        }

        /// <summary>
        /// Same metadata attribute and constant false as the other messages.
        /// </summary>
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
                // Function id 2 is all that separates this request from the write request, since
                // both have the same body layout.
                return ReadRegisterCommandId;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "ReadRegister";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                // Shares interface 51 with the other register, debug and stability messages.
                return 51;
            }
        }

        public override TU16 DefaultTimeOut
        {
            get
            {
                // Same short timeout as the write pair.
                return 3;
            }
        }

        // Methods
        /// <summary>
        /// A function that packs a binary message ready to be sent by the system.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // Writes the same layout as WriteRegisterRequest: the sensor enum, then the
                // register payload.
                CalrivoSerializeRoot.WriteEnum(this.m_cameraId, writer);
                this.m_dataRegisterPair.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            }
        }
    }

    /// <summary>
    /// ReadRegister Response.
    /// </summary>
    [Response]
    internal class ReadRegisterResponse : DeviceResponse<ReadRegisterResponse>
    {
        /// <summary>
        /// Function id.
        /// </summary>
        public const byte ReadRegisterResponseId = 2;

        // Members
        private RegisterDataValue m_dataRegisterPair;

        // Constructors
        public ReadRegisterResponse()
        {
            // The default payload is non-null, so ToBinaryStream works before anything has been
            // parsed into it.
            this.m_dataRegisterPair = new RegisterDataValue();
        }

        public ReadRegisterResponse(RegisterDataValue dataRegisterPair)
        {
            // Stores the given payload as is. Null makes ToBinaryStream throw.
            this.m_dataRegisterPair = dataRegisterPair;
        }

        // Properties
        public RegisterDataValue DataRegisterPair
        {
            get
            {
                return this.m_dataRegisterPair;
            }
            set
            {
                this.m_dataRegisterPair = value;
            }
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
                // Matches ReadRegisterCommandId (2), pairing this response with the read request.
                return ReadRegisterResponseId;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "ReadRegister";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 51;
            }
        }

        public override TU16 DefaultTimeOut
        {
            get
            {
                return 3;
            }
        }

        // Methods
        /// <summary>
        /// A function that packs a binary message ready to be sent by the system.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // The response body is only the register payload, with no sensor id, unlike the
                // request.
                this.m_dataRegisterPair.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// A function that takes a binary stream which then unpacks the binary message
        /// into values.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // Replaces the payload with the value read from the stream, then marks the
                // response Complete.
                Globals.UnPack(reader, out this.m_dataRegisterPair);
                this.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Marks the failure and rethrows, as in the other parsers.
                this.Parsed = ParsedStatus.Failed;

                // Continue to pass up the exception stack.
                throw;
            }
        }
    }

    #endregion ReadRegister

    #region Debug

    /// <summary>
    /// Debug Request.
    /// </summary>
    [Request]
    internal class DebugRequest : DeviceRequest<DebugRequest>
    {
        /// <summary>
        /// Function id.
        /// </summary>
        public const byte DebugCommandId = 3;

        // Members
        private Sensor m_cameraId;
        /// <summary>
        /// Holds the debug task selector, typed as the Range enum and serialized as an enum.
        /// </summary>
        private Range m_debugTask;

        // Constructors
        public DebugRequest()
        {
            this.m_cameraId = Sensor.None;
            // Defaults to Sensor.None and Range.Low, so a parameterless request still packs two
            // valid enum values.
            this.m_debugTask = Range.Low;
        }

        public DebugRequest(Sensor cameraId, Range debugTask)
        {
            // Stores both enums as given. No check is made that they are defined members.
            this.m_cameraId = cameraId;
            this.m_debugTask = debugTask;
        }

        // Properties
        public Sensor CameraId
        {
            get
            {
                return this.m_cameraId;
            }
            set
            {
                this.m_cameraId = value;
            }
        }

        public Range DebugTask
        {
            get
            {
                return this.m_debugTask;
            }
            set
            {
                this.m_debugTask = value;
            }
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
                // Function id 3 pairs this request with DebugResponse, which uses the same id.
                return DebugCommandId;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "Debug";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 51;
            }
        }

        public override TU16 DefaultTimeOut
        {
            get
            {
                // A timeout of 30, ten times the register operations' 3.
                return 30;
            }
        }

        // Methods
        /// <summary>
        /// A function that packs a binary message ready to be sent by the system.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // Wire order is the sensor enum, then the debug task enum. The parser reads them
                // in the same order.
                CalrivoSerializeRoot.WriteEnum(this.m_cameraId, writer);
                CalrivoSerializeRoot.WriteEnum(this.m_debugTask, writer);
            }
            catch (Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// A function that takes a binary stream which then unpacks the binary message
        /// into values.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // Reads the sensor first, matching the write order, then the task enum.
                this.m_cameraId = (Sensor)CalrivoSerializeRoot.ReadEnum<Sensor>(reader);
                this.m_debugTask = (Range)CalrivoSerializeRoot.ReadEnum<Range>(reader);
                // Set only after both enums have been read.
                this.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                this.Parsed = ParsedStatus.Failed;

                // Continue to pass up the exception stack.
                throw;
            }
        }
    }

    /// <summary>
    /// Debug Response.
    /// </summary>
    [Response]
    internal class DebugResponse : DeviceResponse<DebugResponse>
    {
        /// <summary>
        /// Function id.
        /// </summary>
        public const byte DebugResponseId = 3;

        // Constructors
        public DebugResponse()
        {
        }

        // Properties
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
                // Matches DebugCommandId (3).
                return DebugResponseId;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "Debug";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 51;
            }
        }

        public override TU16 DefaultTimeOut
        {
            get
            {
                // Same timeout as the debug request.
                return 30;
            }
        }

        // Methods
        /// <summary>
        /// A function that packs a binary message ready to be sent by the system.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
        }

        /// <summary>
        /// A function that takes a binary stream which then unpacks the binary message
        /// into values.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            // The response body is empty, so parsing consumes nothing.
            try
            {
                // Marks the response Complete as soon as it is parsed, since there are no fields
                // to read.
                this.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                this.Parsed = ParsedStatus.Failed;

                // Continue to pass up the exception stack.
                throw;
            }
        }
    }

    #endregion Debug

    #region Stability Test

    /// <summary>
    /// RunStabilityTest Request.
    /// </summary>
    [Request]
    internal class StabilityTestRequest : DeviceRequest<StabilityTestRequest>
    {
        /// <summary>
        /// Function id.
        /// </summary>
        public const byte StabilityTestCommandId = 4;

        // Members
        private Sensor m_cameraId;
        /// <summary>
        /// The test selector is typed as the Speed enum and serialized as an enum.
        /// </summary>
        private Speed m_testToRun;
        /// <summary>
        /// The number of test iterations, serialized after the two enums.
        /// </summary>
        private TU32 m_iterations;

        // Constructors
        public StabilityTestRequest()
        {
            // Defaults to Sensor.None, Speed.Slow and one iteration.
            this.m_cameraId = Sensor.None;
            this.m_testToRun = Speed.Slow;
            // The int literal 1 is assigned to TU32, which relies on a conversion from int that
            // TU32 provides.
            this.m_iterations = 1;
        }

        public StabilityTestRequest(Sensor cameraId, Speed testToRun, TU32 iterations)
        {
            // Stores all three values as given. Zero iterations is not rejected here.
            this.m_cameraId = cameraId;
            this.m_testToRun = testToRun;
            this.m_iterations = iterations;
        }

        // Properties
        public Sensor CameraId
        {
            get
            {
                return this.m_cameraId;
            }
            set
            {
                this.m_cameraId = value;
            }
        }

        public Speed TestToRun
        {
            get
            {
                return this.m_testToRun;
            }
            set
            {
                this.m_testToRun = value;
            }
        }

        public TU32 Iterations
        {
            get
            {
                return this.m_iterations;
            }
            set
            {
                this.m_iterations = value;
            }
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
                // Function id 4. No response class with a matching id appears alongside this
                // request.
                return StabilityTestCommandId;
            }
        }

        public override string Func_Name
        {
            get
            {
                // The reported name RunStabilityTest differs from the class name, so lookups by
                // Func_Name must use this string.
                return "RunStabilityTest";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 51;
            }
        }

        public override TU16 DefaultTimeOut
        {
            get
            {
                // A timeout of 120, fixed whatever the iteration count. Large counts do not extend
                // it.
                return 120;
            }
        }

        // Methods
        /// <summary>
        /// A function that packs a binary message ready to be sent by the system.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // Wire order is sensor enum, test enum, then the iteration count.
                // ParseBinaryStream reads these three in the same sequence.
                CalrivoSerializeRoot.WriteEnum(this.m_cameraId, writer);
                CalrivoSerializeRoot.WriteEnum(this.m_testToRun, writer);
                // The iteration count writes itself through TU32's own ToBinaryStream.
                this.m_iterations.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// A function that takes a binary stream which then unpacks the binary message
        /// into values.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                this.m_cameraId = (Sensor)CalrivoSerializeRoot.ReadEnum<Sensor>(reader);
                this.m_testToRun = (Speed)CalrivoSerializeRoot.ReadEnum<Speed>(reader);
                // UnPack replaces the iteration count through an out parameter after both enums
                // have been read.
                Globals.UnPack(reader, out this.m_iterations);
                // Parsed becomes Complete only once all three fields have been read.
                this.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Any failure in the three reads lands here, marks the request failed and
                // rethrows.
                this.Parsed = ParsedStatus.Failed;

                // Continue to pass up the exception stack.
                throw;
            }
        }
    }

    #endregion Stability Test
    #endregion Request and Response Messages
}
