using System;
using System.IO;
using System.ComponentModel;
using Brimeto.Types.Devices;
using Brimeto.Types;
namespace Brimeto.Core.Supervisor
{
	/// <summary>
	/// GetDeviceInfo_Request: Get Device Information
	/// </summary>
    [Request()]
    internal class GetDeviceInfo_Request : DeviceRequest<GetDeviceInfo_Request>
    {
        /// <summary>
        ///  (TU8)
		/// </summary>
        private TU8 _deviceType;
        /// <summary>
        ///  (TU16)
		/// </summary>
        private TU16 _deviceAddress;
        /// <summary>
        ///  (TU32)
		/// </summary>
        private TU32 _deviceSerial;
        /// <summary>
        /// Function ID of this command
        /// </summary>
        public const byte Id = 0x02;
        /// <summary>
        ///  Empty Default Constructor
        /// </summary>
        public GetDeviceInfo_Request()
        {
            // Each field starts as a fresh default instance, so a request built without arguments
            // still has values to parse into and read back.
            _deviceType = new TU8();
            _deviceAddress = new TU16();
            _deviceSerial = new TU32();
        }
        /// <summary>
        ///  Standard constructor. Takes all parameters.
        /// </summary>
        public GetDeviceInfo_Request(TU8 deviceType, TU16 deviceAddress, TU32 deviceSerial)
        {
            // The arguments are stored directly. Afterwards the properties return these same
            // instances.
            _deviceType = deviceType;
            _deviceAddress = deviceAddress;
            _deviceSerial = deviceSerial;
        }
        /// <summary>
        /// Device type
        /// </summary>
        public TU8 DeviceType
        {
            get { return _deviceType; }
            set { this._deviceType = value; }
        }
        /// <summary>
        /// Device address
        /// </summary>
        public TU16 DeviceAddress
        {
            get { return _deviceAddress; }
            set { this._deviceAddress = value; }
        }
        /// <summary>
        /// Device serial number
        /// </summary>
        public TU32 DeviceSerial
        {
            get { return _deviceSerial; }
            set { this._deviceSerial = value; }
        }

        /// <summary>
        /// Function is internal for public API surface      
        /// </summary>
        [DefaultValue(false)]
        public override bool IsInternal
        {
            get
            {
                // Returning false keeps this function in the public API surface. The DefaultValue
                // attribute records false as the default.
                return false;
            }
        }
        /// <summary>
        /// Function ID of this command
        /// </summary>
        public override byte Func_Id
        {
            get
            {
                // Must equal the Id constant above. Request and response share 0x02, which lets a
                // response be paired with its request.
                return 0x02;
            }
        }
        /// <summary>
        /// Function Name associated with this
        /// </summary>
        public override string Func_Name
        {
            get
            {
                // The name must stay the same in the request and the response, because both
                // describe one function.
                return "GetDeviceInfo";
            }
        }
        /// <summary>
        /// Interface ID 0xFF means this is a supervisor function
        /// </summary>
        public override byte Func_InterfaceId
        {
            get
            {
                // Every message in this file uses interface 0xFF. Together with the function id,
                // this picks the handler.
                return 0xFF;
            }
        }
        /// <summary>
        /// Default Timeout for is 3 seconds
        /// </summary>
        public override TU16 DefaultTimeOut
        {
            get
            {
                // The int literal becomes a TU16 through an implicit conversion. The value is
                // given in seconds.
                return 3;
            }
        }
        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {
            try
            {
                _deviceType.ToBinaryStream(writer);
                _deviceAddress.ToBinaryStream(writer);
                _deviceSerial.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            }
        }
        /// <summary>
        /// Parse Binary Stream for GetDeviceInfo_Request
        /// </summary>
        ///<param name="reader">BinaryReader instance of stream to parse.</param>
        ///<param name="count">Number of bytes to read.</param>
        public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
        {
            try
            {
                // Fields are read in declaration order: type, address, serial. Any sender of this
                // request must write them in the same order.
                Globals.UnPack(reader, out _deviceType);
                Globals.UnPack(reader, out _deviceAddress);
                Globals.UnPack(reader, out _deviceSerial);
                // Complete is set only after every field has been read without an exception.
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Parsed is marked Failed before the exception is rethrown, so the caller gets
                // both the exception and a status showing this object is not usable. Fields read
                // before the failure keep their new values.
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
    /// <summary>
    /// GetDeviceInfo_Response: Get Device Information
    /// </summary>
    [Response()]
    internal class GetDeviceInfo_Response : DeviceResponse<GetDeviceInfo_Response>
    {
        /// <summary>
        ///  (TArray)
		/// </summary>
        private TArray<DeviceInfo> _devices;
        /// <summary>
        /// Function ID of this command
        /// </summary>
        public const byte Id = 0x02;
        /// <summary>
        ///  Empty Default Constructor
        /// </summary>
        public GetDeviceInfo_Response()
        {
            // An empty list is the starting value, so a response built with this constructor
            // serializes as zero devices rather than failing on a null field.
            _devices = new TArray<DeviceInfo>();
        }
        /// <summary>
        ///  Standard constructor. Takes all parameters.
        /// </summary>
        public GetDeviceInfo_Response(TArray<DeviceInfo> devices)
        {
            // The given array is stored as it is. Devices returns it through the cast in the
            // getter.
            _devices = devices;
        }
        /// <summary>
        /// Device information
        /// </summary>
        public DeviceInfo[] Devices
        {
            // The getter and setter convert between TArray and a plain array through explicit
            // casts. The field stays a TArray, so serialization always goes through TArray.
            get { return (DeviceInfo[])_devices; }
            // Assigning through Devices replaces the whole list. Nothing is merged with the
            // entries already held.
            set { this._devices = (TArray<DeviceInfo>)value; }
        }

        /// <summary>
        /// Function is internal for public API surface      
        /// </summary>
        [DefaultValue(false)]
        public override bool IsInternal
        {
            get
            {
                return false;
            }
        }
        /// <summary>
        /// Function ID of this command
        /// </summary>
        public override byte Func_Id
        {
            get
            {
                // Same function id as GetDeviceInfo_Request, so the two are treated as one
                // exchange.
                return 0x02;
            }
        }
        /// <summary>
        /// Function Name associated with this
        /// </summary>
        public override string Func_Name
        {
            get
            {
                return "GetDeviceInfo";
            }
        }
        /// <summary>
        /// Interface ID 0xFF means this is a supervisor function
        /// </summary>
        public override byte Func_InterfaceId
        {
            get
            {
                return 0xFF;
            }
        }
        /// <summary>
        /// Default Timeout for is 3 seconds
        /// </summary>
        public override TU16 DefaultTimeOut
        {
            get
            {
                return 3;
            }
        }
        /// <summary>
        /// Create Binary stream in order to send GetDeviceInfo_Response
        /// </summary>
        ///<param name="writer">BinaryWriter instance to serialize to.</param>
        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {
            try
            {
                // The device list is the entire payload of this response. An empty array still
                // writes whatever TArray emits for zero entries.
                _devices.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            }

        }
        /// <summary>
        /// Parse Binary Stream for GetDeviceInfo_Response
        /// </summary>
        ///<param name="reader">BinaryReader instance of stream to parse.</param>
        ///<param name="count">Number of bytes to read.</param>
        public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
        {
            try
            {
            	// The whole device list is read as one TArray. Its own encoding decides how many
            	// DeviceInfo entries follow.
            	Globals.UnPack(reader, out _devices);
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
    /// <summary>
    /// RegisterDevice_Request: Register Communications Station with Supervisor
    /// </summary>
    [Request()]
    internal class RegisterDevice_Request : DeviceRequest<RegisterDevice_Request>
    {
        /// <summary>
        ///  (TU8)
		/// </summary>
        private TU8 _deviceType;
        /// <summary>
        ///  (TU32)
		/// </summary>
        private TU32 _deviceSerial;
        /// <summary>
        ///  (TStringA)
		/// </summary>
        private TStringA _deviceName;
        /// <summary>
        /// Function ID of this command
        /// </summary>
        public const byte Id = 0x03;
        /// <summary>
        ///  Empty Default Constructor
        /// </summary>
        public RegisterDevice_Request()
        {
            // Default instances keep ToBinaryStream from meeting an unset field when the request
            // is built without arguments.
            _deviceType = new TU8();
            _deviceSerial = new TU32();
            _deviceName = new TStringA();
        }
        /// <summary>
        ///  Standard constructor. Takes all parameters.
        /// </summary>
        public RegisterDevice_Request(TU8 deviceType, TU32 deviceSerial, TStringA deviceName)
        {
            _deviceType = deviceType;
            _deviceSerial = deviceSerial;
            _deviceName = deviceName;
        }
        /// <summary>
        /// Device Type
        /// </summary>
        public TU8 DeviceType
        {
            get { return _deviceType; }
            set { this._deviceType = value; }
        }
        /// <summary>
        /// Device Serial Number
        /// </summary>
        public TU32 DeviceSerial
        {
            get { return _deviceSerial; }
            set { this._deviceSerial = value; }
        }
        /// <summary>
        /// Device Name
        /// </summary>
        public TStringA DeviceName
        {
            get { return _deviceName; }
            set { this._deviceName = value; }
        }

        /// <summary>
        /// Function is internal for public API surface      
        /// </summary>
        [DefaultValue(false)]
        public override bool IsInternal
        {
            get
            {
                return false;
            }
        }
        /// <summary>
        /// Function ID of this command
        /// </summary>
        public override byte Func_Id
        {
            get
            {
                // Must equal the Id constant. The RegisterDevice request and response both use
                // 0x03.
                return 0x03;
            }
        }
        /// <summary>
        /// Function Name associated with this
        /// </summary>
        public override string Func_Name
        {
            get
            {
                return "RegisterDevice";
            }
        }
        /// <summary>
        /// Interface ID 0xFF means this is a supervisor function
        /// </summary>
        public override byte Func_InterfaceId
        {
            get
            {
                return 0xFF;
            }
        }
        /// <summary>
        /// Default Timeout for is 3 seconds
        /// </summary>
        public override TU16 DefaultTimeOut
        {
            get
            {
                return 3;
            }
        }
        /// <summary>
        /// Create Binary stream in order to send RegisterDevice_Request
        /// </summary>
        ///<param name="writer">BinaryWriter instance to serialize to.</param>
        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {
            try
            {
                // Wire layout is type (TU8), serial (TU32), then name (TStringA). The request
                // parser reads in this same order.
                _deviceType.ToBinaryStream(writer);
                _deviceSerial.ToBinaryStream(writer);
                _deviceName.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            }
        }
        /// <summary>
        /// Parse Binary Stream for RegisterDevice_Request
        /// </summary>
        ///<param name="reader">BinaryReader instance of stream to parse.</param>
        ///<param name="count">Number of bytes to read.</param>
        public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
        {
            try
            {
                // Reads follow the write order. If the string read throws, the type and serial
                // fields already hold the new values while Parsed becomes Failed.
                Globals.UnPack<TU8>(reader, out _deviceType);
                Globals.UnPack<TU32>(reader, out _deviceSerial);
                Globals.UnPack<TStringA>(reader, out _deviceName);
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
    /// <summary>
    /// RegisterDevice_Response: Register Communications Station with Supervisor
    /// </summary>
    [Response()]
    internal class RegisterDevice_Response : DeviceResponse<RegisterDevice_Response>
    {
        /// <summary>
        /// Function ID of this command
        /// </summary>
        public const byte Id = 0x03;
        /// <summary>
        ///  Empty Default Constructor
        /// </summary>
        public RegisterDevice_Response()
        {
        }
        /// <summary>
        /// Function is internal for public API surface      
        /// </summary>
        [DefaultValue(false)]
        public override bool IsInternal
        {
            get
            {
                return false;
            }
        }
        /// <summary>
        /// Function ID of this command
        /// </summary>
        public override byte Func_Id
        {
            get
            {
                // This value must match RegisterDevice_Request for the response to be paired with
                // it.
                return 0x03;
            }
        }
        /// <summary>
        /// Function Name associated with this
        /// </summary>
        public override string Func_Name
        {
            get
            {
                return "RegisterDevice";
            }
        }
        /// <summary>
        /// Interface ID 0xFF means this is a supervisor function
        /// </summary>
        public override byte Func_InterfaceId
        {
            get
            {
                return 0xFF;
            }
        }
        /// <summary>
        /// Default Timeout for is 3 seconds
        /// </summary>
        public override TU16 DefaultTimeOut
        {
            get
            {
                return 3;
            }
        }
        /// <summary>
        /// Create Binary stream in order to send RegisterDevice_Response
        /// </summary>
        ///<param name="writer">BinaryWriter instance to serialize to.</param>
        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {

        }
        /// <summary>
        /// Parse Binary Stream for RegisterDevice_Response
        /// </summary>
        ///<param name="reader">BinaryReader instance of stream to parse.</param>
        ///<param name="count">Number of bytes to read.</param>
        public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
        {
            try
            {
                // This response carries no fields. Parsing reads nothing and always ends Complete.
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
    /// <summary>
    /// RegisterClientToDevice_Request: Register Communications Client with Device
    /// </summary>
    [Request()]
    [UsesMapping()]
    internal class RegisterClientToDevice_Request : DeviceRequest<RegisterClientToDevice_Request>
    {
        /// <summary>
        ///  (TU8)
		/// </summary>
        private TU8 _myClientTargetId;
        /// <summary>
        ///  (TU16)
		/// </summary>
        private TU16 _myClientTargetSerial;
        /// <summary>
        ///  (TU32)
		/// </summary>
        private TU32 _targetDeviceSerial;
        /// <summary>
        /// Function ID of this command
        /// </summary>
        public const byte Id = 0x04;
        /// <summary>
        ///  Empty Default Constructor
        /// </summary>
        public RegisterClientToDevice_Request()
        {
            // Default instances let a request built with this constructor be serialized before any
            // property is set.
            _myClientTargetId = new TU8();
            _myClientTargetSerial = new TU16();
            _targetDeviceSerial = new TU32();
        }
        /// <summary>
        ///  Standard constructor. Takes all parameters.
        /// </summary>
        public RegisterClientToDevice_Request(TU8 targetDeviceActorType, TU16 targetDeviceAddress, TU32 targetDeviceSerial)
        {
            // Constructor parameters carry the public names, while the fields carry the mapped
            // names. Parameter one goes to the target id, and parameter two goes to the target
            // serial.
            _myClientTargetId = targetDeviceActorType;
            _myClientTargetSerial = targetDeviceAddress;
            _targetDeviceSerial = targetDeviceSerial;
        }
        /// <summary>
        /// Device Type of the target device
        /// </summary>
        [Mapping("MyClientTargetId")]
        public TU8 TargetDeviceActorType
        {
            // The Mapping attribute ties this property to the name MyClientTargetId. Renaming the
            // property does not change the mapped name, so both must be kept in step.
            get { return _myClientTargetId; }
            set { this._myClientTargetId = value; }
        }
        /// <summary>
        /// Device Address of the target device
        /// </summary>
        [Mapping("MyClientTargetSerial")]
        public TU16 TargetDeviceAddress
        {
            // This property is mapped to MyClientTargetSerial. It holds a TU16, the same width as
            // the address in the response.
            get { return _myClientTargetSerial; }
            set { this._myClientTargetSerial = value; }
        }
        /// <summary>
        /// Device Serial Number of the target device
        /// </summary>
        public TU32 TargetDeviceSerial
        {
            // This property carries no Mapping attribute, so it is known only by its own name.
            get { return _targetDeviceSerial; }
            set { this._targetDeviceSerial = value; }
        }

        /// <summary>
        /// Function is internal for public API surface      
        /// </summary>
        [DefaultValue(false)]
        public override bool IsInternal
        {
            get
            {
                return false;
            }
        }
        /// <summary>
        /// Function ID of this command
        /// </summary>
        public override byte Func_Id
        {
            get
            {
                // Must equal the Id constant. Both directions of RegisterClientToDevice use 0x04.
                return 0x04;
            }
        }
        /// <summary>
        /// Function Name associated with this
        /// </summary>
        public override string Func_Name
        {
            get
            {
                return "RegisterClientToDevice";
            }
        }
        /// <summary>
        /// Interface ID 0xFF means this is a supervisor function
        /// </summary>
        public override byte Func_InterfaceId
        {
            get
            {
                return 0xFF;
            }
        }
        /// <summary>
        /// Default Timeout for is 4 seconds
        /// </summary>
        public override TU16 DefaultTimeOut
        {
            get
            {
                // RegisterClientToDevice allows 4 seconds, one more than the other supervisor
                // messages here. Its response must be kept in step.
                return 4;
            }
        }
        /// <summary>
        /// Create Binary stream in order to send RegisterClientToDevice_Request
        /// </summary>
        ///<param name="writer">BinaryWriter instance to serialize to.</param>
        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {
            try
            {
                // Write order is the wire layout: target id, then target serial (TU16), then
                // target device serial (TU32). ParseBinaryStream reads the same three in the same
                // order, so reordering here means reordering there too.
                _myClientTargetId.ToBinaryStream(writer);
                _myClientTargetSerial.ToBinaryStream(writer);
                _targetDeviceSerial.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            }
        }
        /// <summary>
        /// Parse Binary Stream for RegisterClientToDevice_Request
        /// </summary>
        ///<param name="reader">BinaryReader instance of stream to parse.</param>
        ///<param name="count">Number of bytes to read.</param>
        public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
        {
            try
            {
                // Reads mirror the write order in ToBinaryStream. A swap would shift every later
                // field, because each value is taken from where the previous one stopped.
                Globals.UnPack<TU8>(reader, out _myClientTargetId);
                Globals.UnPack<TU16>(reader, out _myClientTargetSerial);
                Globals.UnPack<TU32>(reader, out _targetDeviceSerial);
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
    /// <summary>
    /// RegisterClientToDevice_Response: Register Communications Client with Device
    /// </summary>
    [Response()]
    internal class RegisterClientToDevice_Response : DeviceResponse<RegisterClientToDevice_Response>
    {
        /// <summary>
        ///  (TU16)
		/// </summary>
        private TU16 _targetDeviceAddress;
        /// <summary>
        ///  (TU32)
		/// </summary>
        private TU32 _targetDeviceSerial;
        /// <summary>
        ///  (TStringA)
		/// </summary>
        private TStringA _targetDeviceName;
        /// <summary>
        /// Function ID of this command
        /// </summary>
        public const byte Id = 0x04;
        /// <summary>
        ///  Empty Default Constructor
        /// </summary>
        public RegisterClientToDevice_Response()
        {
            // Default instances let an empty response serialize address, serial and name without a
            // null field.
            _targetDeviceAddress = new TU16();
            _targetDeviceSerial = new TU32();
            _targetDeviceName = new TStringA();
        }
        /// <summary>
        ///  Standard constructor. Takes all parameters.
        /// </summary>
        public RegisterClientToDevice_Response(TU16 targetDeviceAddress, TU32 targetDeviceSerial, TStringA targetDeviceName)
        {
            // The arguments are stored directly, in the same order they are written to the wire.
            _targetDeviceAddress = targetDeviceAddress;
            _targetDeviceSerial = targetDeviceSerial;
            _targetDeviceName = targetDeviceName;
        }
        /// <summary>
        /// Device Address of the target device
        /// </summary>
        public TU16 TargetDeviceAddress
        {
            get { return _targetDeviceAddress; }
            set { this._targetDeviceAddress = value; }
        }
        /// <summary>
        /// Device Serial Number of the target device
        /// </summary>
        public TU32 TargetDeviceSerial
        {
            get { return _targetDeviceSerial; }
            set { this._targetDeviceSerial = value; }
        }
        /// <summary>
        /// Device Name of the target
        /// </summary>
        public TStringA TargetDeviceName
        {
            get { return _targetDeviceName; }
            set { this._targetDeviceName = value; }
        }

        /// <summary>
        /// Function is internal for public API surface      
        /// </summary>
        [DefaultValue(false)]
        public override bool IsInternal
        {
            get
            {
                return false;
            }
        }
        /// <summary>
        /// Function ID of this command
        /// </summary>
        public override byte Func_Id
        {
            get
            {
                // This value must match RegisterClientToDevice_Request.
                return 0x04;
            }
        }
        /// <summary>
        /// Function Name associated with this
        /// </summary>
        public override string Func_Name
        {
            get
            {
                return "RegisterClientToDevice";
            }
        }
        /// <summary>
        /// Interface ID 0xFF means this is a supervisor function
        /// </summary>
        public override byte Func_InterfaceId
        {
            get
            {
                return 0xFF;
            }
        }
        /// <summary>
        /// Default Timeout for is 4 seconds
        /// </summary>
        public override TU16 DefaultTimeOut
        {
            get
            {
                // This timeout matches the 4 seconds of the request.
                return 4;
            }
        }
        /// <summary>
        /// Create Binary stream in order to send RegisterClientToDevice_Response
        /// </summary>
        ///<param name="writer">BinaryWriter instance to serialize to.</param>
        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {
            try
            {
                // Wire layout is address (TU16), serial (TU32), then name (TStringA).
                // ParseBinaryStream depends on this exact order.
                _targetDeviceAddress.ToBinaryStream(writer);
                _targetDeviceSerial.ToBinaryStream(writer);
                _targetDeviceName.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            }
        }
        /// <summary>
        /// Parse Binary Stream for RegisterClientToDevice_Response
        /// </summary>
        ///<param name="reader">BinaryReader instance of stream to parse.</param>
        ///<param name="count">Number of bytes to read.</param>
        public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
        {
            try
            {
                // Field order matches ToBinaryStream. The name is read last, so a short or bad
                // string fails only after address and serial are already overwritten.
                Globals.UnPack<TU16>(reader, out _targetDeviceAddress);
                Globals.UnPack<TU32>(reader, out _targetDeviceSerial);
                Globals.UnPack<TStringA>(reader, out _targetDeviceName);
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
    /// <summary>
    /// UnregisterDevice_Request: Unregister Device
    /// </summary>
    [Request()]
    internal class UnregisterDevice_Request : DeviceRequest<UnregisterDevice_Request>
    {
        /// <summary>
        ///  (TU8)
		/// </summary>
        private TU8 _deviceActorType;
        /// <summary>
        /// Function ID of this command
        /// </summary>
        public const byte Id = 0x05;
        /// <summary>
        ///  Empty Default Constructor
        /// </summary>
        public UnregisterDevice_Request()
        {
            // The single TU8 is the whole payload of this request.
            _deviceActorType = new TU8();
        }
        /// <summary>
        ///  Standard constructor. Takes all parameters.
        /// </summary>
        public UnregisterDevice_Request(TU8 deviceActorType)
        {
            // The given value is stored directly. It is the only field this request sends.
            _deviceActorType = deviceActorType;
        }
        /// <summary>
        /// Device Type of the target device
        /// </summary>
        public TU8 DeviceActorType
        {
            get { return _deviceActorType; }
            set { this._deviceActorType = value; }
        }

        /// <summary>
        /// Function is internal for public API surface      
        /// </summary>
        [DefaultValue(false)]
        public override bool IsInternal
        {
            get
            {
                return false;
            }
        }
        /// <summary>
        /// Function ID of this command
        /// </summary>
        public override byte Func_Id
        {
            get
            {
                // Must equal the Id constant. Both UnregisterDevice messages use 0x05.
                return 0x05;
            }
        }
        /// <summary>
        /// Function Name associated with this
        /// </summary>
        public override string Func_Name
        {
            get
            {
                return "UnregisterDevice";
            }
        }
        /// <summary>
        /// Interface ID 0xFF means this is a supervisor function
        /// </summary>
        public override byte Func_InterfaceId
        {
            get
            {
                return 0xFF;
            }
        }
        /// <summary>
        /// Default Timeout for is 3 seconds
        /// </summary>
        public override TU16 DefaultTimeOut
        {
            get
            {
                return 3;
            }
        }
        /// <summary>
        /// Create Binary stream in order to send UnregisterDevice_Request
        /// </summary>
        ///<param name="writer">BinaryWriter instance to serialize to.</param>
        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {
            try
			{
				// This one field is the complete wire payload of the request.
				_deviceActorType.ToBinaryStream(writer);
            }
			catch (Exception) 
			{
				throw;
			}
        }
        /// <summary>
        /// Parse Binary Stream for UnregisterDevice_Request
        /// </summary>
        ///<param name="reader">BinaryReader instance of stream to parse.</param>
        ///<param name="count">Number of bytes to read.</param>
        public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
        {
            try 
			{
                // Only one TU8 is read, so the request body is exactly that value.
                Globals.UnPack(reader, out _deviceActorType);
                Parsed = ParsedStatus.Complete;
            }
			catch (Exception) 
			{
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
    /// <summary>
    /// UnregisterDevice_Response: Unregister Device
    /// </summary>
	[Response()]
    internal class UnregisterDevice_Response : DeviceResponse<UnregisterDevice_Response>
    {
        /// <summary>
        /// Function ID of this command
        /// </summary>
        public const byte Id = 0x05;
        /// <summary>
        ///  Empty Default Constructor
        /// </summary>
        public UnregisterDevice_Response()
        {
        }
        /// <summary>
        /// Function is internal for public API surface      
        /// </summary>
        [DefaultValue(false)]
        public override bool IsInternal
        {
            get
            {
                return false;
            }
        }
        /// <summary>
        /// Function ID of this command
        /// </summary>
        public override byte Func_Id
        {
            get
            {
                // This value must match UnregisterDevice_Request.
                return 0x05;
            }
        }
        /// <summary>
        /// Function Name associated with this
        /// </summary>
        public override string Func_Name
        {
            get
            {
                return "UnregisterDevice";
            }
        }
        /// <summary>
        /// Interface ID 0xFF means this is a supervisor function
        /// </summary>
        public override byte Func_InterfaceId
        {
            get
            {
                return 0xFF;
            }
        }
        /// <summary>
        /// Default Timeout for is 3 seconds
        /// </summary>
        public override TU16 DefaultTimeOut
        {
            get
            {
                return 3;
            }
        }
        /// <summary>
        /// Create Binary stream in order to send UnregisterDevice_Response
        /// </summary>
        ///<param name="writer">BinaryWriter instance to serialize to.</param>
        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {

        }
        /// <summary>
        /// Parse Binary Stream for UnregisterDevice_Response
        /// </summary>
        ///<param name="reader">BinaryReader instance of stream to parse.</param>
        ///<param name="count">Number of bytes to read.</param>
        public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
        {
            try
            {
                // This response has no payload. Parsing consumes nothing from the stream and
                // always succeeds.
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
