/*
 * Defines request and response message pairs that carry device commands over a binary stream. Each
 * pair shares one function id byte, a function name, interface id 255 and a default timeout, so
 * the two sides of a call can be matched. ToBinaryStream writes a message's fields in declared
 * order by calling each field's own ToBinaryStream. ParseBinaryStream reads them back in the same
 * order through Globals.UnPack, then sets Parsed to Complete, or to Failed before rethrowing if a
 * read throws. Messages with no fields write nothing and mark themselves parsed without reading,
 * and no parser here reads its count argument.
 */
namespace Brimeto.Core.Supervisor {
	using System;
	using System.ComponentModel;
	using System.Xml.Serialization;
	using Brimeto.Core.CommonTypes;
	using Brimeto.Types;
	using Brimeto.Types.Devices;
	
	/// <summary>
	/// Asks for instrument identity and carries no payload. The matching GetInstrumentInfo_Response
	/// with the same id 20 holds the answer.
	/// </summary>
	[Request]
	internal class GetInstrumentInfo_Request : DeviceRequest<GetInstrumentInfo_Request> {
		/// <summary>
		/// Kept equal to the value Func_Id returns, so the constant and the override name the same
		/// function.
		/// </summary>
		public const Byte Id = (Byte)20;
		public GetInstrumentInfo_Request() {
		}
		
		#region Properties
		/// <summary>
		/// The DefaultValue attribute states false, which matches what the getter returns.
		/// </summary>
		[DefaultValue(false)]
		public override Boolean IsInternal {
			get {
				return false;
			}
		}
		public override Byte Func_Id {
			get {
				return (Byte)20;
			}
		}
		public override String Func_Name {
			get {
				return ("GetInstrumentInfo");
			}
		}
		/// <summary>
		/// Every message in this namespace returns 255 here, so both halves of a pair stay on the
		/// same interface.
		/// </summary>
		public override Byte Func_InterfaceId {
			get {
				return (Byte)255;
			}
		}
		/// <summary>
		/// Gives 3 as the fallback timeout for this call. The unit is defined by whatever consumes
		/// DefaultTimeOut.
		/// </summary>
		public override TU16 DefaultTimeOut {
			get {
				return (TU16)3;
			}
		}
		#endregion
		/// <summary>
		/// The request has no payload, so nothing is written and the stream position is left
		/// unchanged.
		/// </summary>
		public override void ToBinaryStream(System.IO.BinaryWriter writer) {
		}
		/// <summary>
		/// There are no fields to read, so the reader is untouched and the message is marked
		/// Complete straight away. The catch exists only to keep the same Failed-then-rethrow
		/// pattern as the other parsers.
		/// </summary>
		public override void ParseBinaryStream(System.IO.BinaryReader reader, Int32 count) {
			try {
				this.Parsed = ParsedStatus.Complete;
			} catch (System.Exception) {
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}
	
	/// <summary>
	/// Carries the instrument's firmware version as a TStringA, its instrument and model names as
	/// TStringW values, a 16-bit model number and a 32-bit serial number.
	/// </summary>
	[Response]
	internal class GetInstrumentInfo_Response : DeviceResponse<GetInstrumentInfo_Response> {
		// Private Members
		private TStringA _firmwareVersion = new TStringA();
		/// <summary>
		/// Each field starts as a fresh instance, so a response built with the parameterless
		/// constructor can be serialized before any value is assigned.
		/// </summary>
		private TStringW _instrumentName = new TStringW();
		private TStringW _modelName = new TStringW();
		private TU16 _modelNumber = new TU16();
		private TU32 _serialNumber = new TU32();
		// Id
		public const Byte Id = (Byte)20;
		// Constructors
		public GetInstrumentInfo_Response() {
		}
		
		/// <summary>
		/// Instantiation with initial values.
		/// <para></para>
		/// <param name="firmwareVersion">The Default Value for FirmwareVersion.</param>
		/// <param name="instrumentName">The Default Value for InstrumentName.</param>
		/// <param name="modelName">The Default Value for ModelName.</param>
		/// <param name="modelNumber">The Default Value for ModelNumber.</param>
		/// <param name="serialNumber">The Default Value for SerialNumber.</param>
		/// </summary>
		public GetInstrumentInfo_Response(TStringA firmwareVersion, TStringW instrumentName, TStringW modelName, TU16 modelNumber, TU32 serialNumber) {
			// The arguments are stored as given, in the same order that ToBinaryStream writes
			// them.
			this._firmwareVersion = firmwareVersion;
			this._instrumentName = instrumentName;
			this._modelName = modelName;
			this._modelNumber = modelNumber;
			this._serialNumber = serialNumber;
		}
		
		#region Properties
		public TStringA FirmwareVersion {
			get {
				return this._firmwareVersion;
			}
			set {
				this._firmwareVersion = value;
			}
		}
		
		public TStringW InstrumentName {
			get {
				return this._instrumentName;
			}
			set {
				this._instrumentName = value;
			}
		}
		
		public TStringW ModelName {
			get {
				return this._modelName;
			}
			set {
				this._modelName = value;
			}
		}
		
		public TU16 ModelNumber {
			get {
				return this._modelNumber;
			}
			set {
				this._modelNumber = value;
			}
		}
		
		public TU32 SerialNumber {
			get {
				return this._serialNumber;
			}
			set {
				this._serialNumber = value;
			}
		}
		
		[DefaultValue(false)]
		public override Boolean IsInternal {
			get {
				return false;
			}
		}
		public override Byte Func_Id {
			get {
				return (Byte)20;
			}
		}
		public override String Func_Name {
			get {
				return ("GetInstrumentInfo");
			}
		}
		public override Byte Func_InterfaceId {
			get {
				return (Byte)255;
			}
		}
		public override TU16 DefaultTimeOut {
			get {
				return (TU16)3;
			}
		}
		#endregion
		#region Method Implementations
		/// <summary>
		/// Wire order is firmware version, instrument name, model name, model number, then serial
		/// number. ParseBinaryStream must read in exactly this order, so reordering either method
		/// alone would misalign every field after the change.
		/// </summary>
		public override void ToBinaryStream(System.IO.BinaryWriter writer) {
			try {
				this._firmwareVersion.ToBinaryStream(writer);
				this._instrumentName.ToBinaryStream(writer);
				this._modelName.ToBinaryStream(writer);
				this._modelNumber.ToBinaryStream(writer);
				this._serialNumber.ToBinaryStream(writer);
			} catch (System.Exception) {
				// The exception is rethrown unchanged and Parsed is not touched, so a failed write
				// leaves the parse status as it was.
				throw;
			}
		}
		
		/// <summary>
		/// Each UnPack replaces a field through its out parameter. Parsed becomes Complete only
		/// after all five reads succeed. If one read throws, fields unpacked before it keep their
		/// new values, Parsed becomes Failed, and the exception propagates.
		/// </summary>
		public override void ParseBinaryStream(System.IO.BinaryReader reader, Int32 count) {
			try {
				Globals.UnPack<TStringA>(reader, out this._firmwareVersion);
				Globals.UnPack<TStringW>(reader, out this._instrumentName);
				Globals.UnPack<TStringW>(reader, out this._modelName);
				Globals.UnPack<TU16>(reader, out this._modelNumber);
				Globals.UnPack<TU32>(reader, out this._serialNumber);
				this.Parsed = ParsedStatus.Complete;
			} catch (System.Exception) {
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}
		#endregion
	
	}
	
	/// <summary>
	/// Switches power for a hub chain with id 21. The request sends a 32-bit chain value followed
	/// by an on/off flag.
	/// </summary>
	[Request]
	internal class SetUsbPortsPower_Request : DeviceRequest<SetUsbPortsPower_Request> {
		// Private Members
		private TU32 _hubChain = new TU32();
		/// <summary>
		/// TBool is written after the hub chain. Any sender and receiver must agree on that order.
		/// </summary>
		private TBool _powerOn = new TBool();
		// Id
		public const Byte Id = (Byte)21;
		// Constructors
		public SetUsbPortsPower_Request() {
		}
		
		/// <summary>
		/// Instantiation with initial values.
		/// <para></para>
		/// <param name="hubChain">The Default Value for HubChain.</param>
		/// <param name="powerOn">The Default Value for PowerOn.</param>
		/// </summary>
		public SetUsbPortsPower_Request(TU32 hubChain, TBool powerOn) {
			// Stores the caller's values directly and does no range check on the hub chain.
			this._hubChain = hubChain;
			this._powerOn = powerOn;
		}
		
		#region Properties
		public TU32 HubChain {
			get {
				return this._hubChain;
			}
			set {
				this._hubChain = value;
			}
		}
		
		public TBool PowerOn {
			get {
				return this._powerOn;
			}
			set {
				this._powerOn = value;
			}
		}
		
		[DefaultValue(false)]
		public override Boolean IsInternal {
			get {
				return false;
			}
		}
		public override Byte Func_Id {
			get {
				return (Byte)21;
			}
		}
		public override String Func_Name {
			get {
				return ("SetUsbPortsPower");
			}
		}
		public override Byte Func_InterfaceId {
			get {
				return (Byte)255;
			}
		}
		public override TU16 DefaultTimeOut {
			get {
				return (TU16)3;
			}
		}
		#endregion
		#region Method Implementations
		/// <summary>
		/// Writes the hub chain first, then the power flag, mirroring the field order read by
		/// ParseBinaryStream.
		/// </summary>
		public override void ToBinaryStream(System.IO.BinaryWriter writer) {
			try {
				this._hubChain.ToBinaryStream(writer);
				this._powerOn.ToBinaryStream(writer);
			} catch (System.Exception) {
				throw;
			}
		}
		
		/// <summary>
		/// Reads the fields in the same order they are written. If the second read throws, the hub
		/// chain keeps the value already unpacked while Parsed becomes Failed.
		/// </summary>
		public override void ParseBinaryStream(System.IO.BinaryReader reader, Int32 count) {
			try {
				Globals.UnPack<TU32>(reader, out this._hubChain);
				Globals.UnPack<TBool>(reader, out this._powerOn);
				this.Parsed = ParsedStatus.Complete;
			} catch (System.Exception) {
				this.Parsed = ParsedStatus.Failed;
				throw;
			}
		}
		#endregion
	
	}
	
	/// <summary>
	/// Acknowledges id 21 with an empty payload. Receiving and parsing it is the whole
	/// confirmation.
	/// </summary>
	[Response]
	internal class SetUsbPortsPower_Response : DeviceResponse<SetUsbPortsPower_Response> {
		// Id
		public const Byte Id = (Byte)21;
		// Constructors
		public SetUsbPortsPower_Response() {
		}
		
		#region Properties
		[DefaultValue(false)]
		public override Boolean IsInternal {
			get {
				return false;
			}
		}
		public override Byte Func_Id {
			get {
				return (Byte)21;
			}
		}
		public override String Func_Name {
			get {
				return ("SetUsbPortsPower");
			}
		}
		public override Byte Func_InterfaceId {
			get {
				return (Byte)255;
			}
		}
		public override TU16 DefaultTimeOut {
			get {
				return (TU16)3;
			}
		}
		#endregion
		#region Method Implementations
		/// <summary>
		/// Writes nothing, because the acknowledgement has no fields.
		/// </summary>
		public override void ToBinaryStream(System.IO.BinaryWriter writer) {
		}
		/// <summary>
		/// Marks the response Complete without consuming any bytes from the reader.
		/// </summary>
		public override void ParseBinaryStream(System.IO.BinaryReader reader, Int32 count) {
			try {
				this.Parsed = ParsedStatus.Complete;
			} catch (System.Exception) {
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}
		#endregion
	
	}
	
	/// <summary>
	/// Requests USB positions with id 22. Its only payload is an array of DeviceInstance filters.
	/// </summary>
	[Request]
	internal class GetUsbPositions_Request : DeviceRequest<GetUsbPositions_Request> {
		// Private Members
		private TArray<Brimeto.Core.CommonTypes.DeviceInstance> _filters = new TArray<Brimeto.Core.CommonTypes.DeviceInstance>();
		// Id
		public const Byte Id = (Byte)22;
		// Constructors
		public GetUsbPositions_Request() {
		}
		
		/// <summary>
		/// Instantiation with initial values.
		/// <para></para>
		/// <param name="filters">The Default Value for Filters.</param>
		/// </summary>
		public GetUsbPositions_Request(TArray<Brimeto.Core.CommonTypes.DeviceInstance> filters) {
			this._filters = filters;
		}
		
		#region Properties
		/// <summary>
		/// Exposes the filters as a plain array by casting to and from TArray through that type's
		/// own conversions.
		/// </summary>
		public Brimeto.Core.CommonTypes.DeviceInstance[] Filters {
			get {
				return (Brimeto.Core.CommonTypes.DeviceInstance[])(this._filters);
			}
			set {
				this._filters = ((TArray<Brimeto.Core.CommonTypes.DeviceInstance>)(value));
			}
		}
		
		[DefaultValue(false)]
		public override Boolean IsInternal {
			get {
				return false;
			}
		}
		public override Byte Func_Id {
			get {
				return (Byte)22;
			}
		}
		public override String Func_Name {
			get {
				return ("GetUsbPositions");
			}
		}
		public override Byte Func_InterfaceId {
			get {
				return (Byte)255;
			}
		}
		/// <summary>
		/// This pair uses 2 as its default timeout, while every other message here uses 3.
		/// </summary>
		public override TU16 DefaultTimeOut {
			get {
				return (TU16)2;
			}
		}
		#endregion
		#region Method Implementations
		/// <summary>
		/// The whole array is serialized by TArray's own ToBinaryStream, so the element layout is
		/// defined there.
		/// </summary>
		public override void ToBinaryStream(System.IO.BinaryWriter writer) {
			try {
				this._filters.ToBinaryStream(writer);
			} catch (System.Exception) {
				throw;
			}
		}
		
		/// <summary>
		/// Replaces the filter array with the unpacked one, then marks the request Complete.
		/// </summary>
		public override void ParseBinaryStream(System.IO.BinaryReader reader, Int32 count) {
			try {
				Globals.UnPack<TArray<Brimeto.Core.CommonTypes.DeviceInstance>>(reader, out this._filters);
				this.Parsed = ParsedStatus.Complete;
			} catch (System.Exception) {
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}
		#endregion
	
	}
	
	/// <summary>
	/// Answers id 22 with an array of UsbPosition entries.
	/// </summary>
	[Response]
	internal class GetUsbPositions_Response : DeviceResponse<GetUsbPositions_Response> {
		// Private Members
		private TArray<UsbPosition> _positions = new TArray<UsbPosition>();
		// Id
		public const Byte Id = (Byte)22;
		// Constructors
		public GetUsbPositions_Response() {
		}
		
		/// <summary>
		/// Instantiation with initial values.
		/// <para></para>
		/// <param name="positions">The Default Value for Positions.</param>
		/// </summary>
		public GetUsbPositions_Response(TArray<UsbPosition> positions) {
			this._positions = positions;
		}
		
		#region Properties
		/// <summary>
		/// Converts between TArray and a plain array in both directions, the same way the request's
		/// Filters property does.
		/// </summary>
		public UsbPosition[] Positions {
			get {
				return (UsbPosition[])(this._positions);
			}
			set {
				this._positions = ((TArray<UsbPosition>)(value));
			}
		}
		
		[DefaultValue(false)]
		public override Boolean IsInternal {
			get {
				return false;
			}
		}
		public override Byte Func_Id {
			get {
				return (Byte)22;
			}
		}
		public override String Func_Name {
			get {
				return ("GetUsbPositions");
			}
		}
		public override Byte Func_InterfaceId {
			get {
				return (Byte)255;
			}
		}
		public override TU16 DefaultTimeOut {
			get {
				return (TU16)2;
			}
		}
		#endregion
		#region Method Implementations
		/// <summary>
		/// Delegates the entire payload to the TArray serializer.
		/// </summary>
		public override void ToBinaryStream(System.IO.BinaryWriter writer) {
			try {
				this._positions.ToBinaryStream(writer);
			} catch (System.Exception) {
				throw;
			}
		}
		
		/// <summary>
		/// Unpacks the array as the single field, so any error inside an element aborts the whole
		/// parse with Parsed set to Failed.
		/// </summary>
		public override void ParseBinaryStream(System.IO.BinaryReader reader, Int32 count) {
			try {
				Globals.UnPack<TArray<UsbPosition>>(reader, out this._positions);
				this.Parsed = ParsedStatus.Complete;
			} catch (System.Exception) {
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}
		#endregion
	
	}
	
	/// <summary>
	/// Queries one device by its 16-bit address using id 23.
	/// </summary>
	[Request]
	internal class GetDeviceState_Request : DeviceRequest<GetDeviceState_Request> {
		// Private Members
		private TU16 _deviceAddress = new TU16();
		// Id
		public const Byte Id = (Byte)23;
		// Constructors
		public GetDeviceState_Request() {
		}
		
		/// <summary>
		/// Instantiation with initial values.
		/// <para></para>
		/// <param name="deviceAddress">The Default Value for DeviceAddress.</param>
		/// </summary>
		public GetDeviceState_Request(TU16 deviceAddress) {
			// Stores the address without validation. Any 16-bit value is passed through to the
			// wire.
			this._deviceAddress = deviceAddress;
		}
		
		#region Properties
		public TU16 DeviceAddress {
			get {
				return this._deviceAddress;
			}
			set {
				this._deviceAddress = value;
			}
		}
		
		[DefaultValue(false)]
		public override Boolean IsInternal {
			get {
				return false;
			}
		}
		public override Byte Func_Id {
			get {
				return (Byte)23;
			}
		}
		public override String Func_Name {
			get {
				return ("GetDeviceState");
			}
		}
		public override Byte Func_InterfaceId {
			get {
				return (Byte)255;
			}
		}
		public override TU16 DefaultTimeOut {
			get {
				return (TU16)3;
			}
		}
		#endregion
		#region Method Implementations
		/// <summary>
		/// The address is the only payload.
		/// </summary>
		public override void ToBinaryStream(System.IO.BinaryWriter writer) {
			try {
				this._deviceAddress.ToBinaryStream(writer);
			} catch (System.Exception) {
				throw;
			}
		}
		
		/// <summary>
		/// Reads back just the address, then marks the request Complete.
		/// </summary>
		public override void ParseBinaryStream(System.IO.BinaryReader reader, Int32 count) {
			try {
				Globals.UnPack<TU16>(reader, out this._deviceAddress);
				this.Parsed = ParsedStatus.Complete;
			} catch (System.Exception) {
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}
		#endregion
	
	}
	
	/// <summary>
	/// Returns a state id, the queried device's address, a 32-bit device serial and an 8-bit device
	/// type.
	/// </summary>
	[Response]
	internal class GetDeviceState_Response : DeviceResponse<GetDeviceState_Response> {
		// Private Members
		private TU8 _stateId = new TU8();
		/// <summary>
		/// The address appears in both request and response, so a caller can check which device the
		/// answer refers to.
		/// </summary>
		private TU16 _deviceAddress = new TU16();
		private TU32 _deviceSerial = new TU32();
		private TU8 _deviceType = new TU8();
		// Id
		public const Byte Id = (Byte)23;
		// Constructors
		public GetDeviceState_Response() {
		}
		
		/// <summary>
		/// Instantiation with initial values.
		/// <para></para>
		/// <param name="stateId">The Default Value for StateId.</param>
		/// <param name="deviceAddress">The Default Value for DeviceAddress.</param>
		/// <param name="deviceSerial">The Default Value for DeviceSerial.</param>
		/// <param name="deviceType">The Default Value for DeviceType.</param>
		/// </summary>
		public GetDeviceState_Response(TU8 stateId, TU16 deviceAddress, TU32 deviceSerial, TU8 deviceType) {
			this._stateId = stateId;
			this._deviceAddress = deviceAddress;
			this._deviceSerial = deviceSerial;
			this._deviceType = deviceType;
		}
		
		#region Properties
		public TU8 StateId {
			get {
				return this._stateId;
			}
			set {
				this._stateId = value;
			}
		}
		
		public TU16 DeviceAddress {
			get {
				return this._deviceAddress;
			}
			set {
				this._deviceAddress = value;
			}
		}
		
		public TU32 DeviceSerial {
			get {
				return this._deviceSerial;
			}
			set {
				this._deviceSerial = value;
			}
		}
		
		public TU8 DeviceType {
			get {
				return this._deviceType;
			}
			set {
				this._deviceType = value;
			}
		}
		
		[DefaultValue(false)]
		public override Boolean IsInternal {
			get {
				return false;
			}
		}
		public override Byte Func_Id {
			get {
				return (Byte)23;
			}
		}
		public override String Func_Name {
			get {
				return ("GetDeviceState");
			}
		}
		public override Byte Func_InterfaceId {
			get {
				return (Byte)255;
			}
		}
		public override TU16 DefaultTimeOut {
			get {
				return (TU16)3;
			}
		}
		#endregion
		#region Method Implementations
		/// <summary>
		/// Wire order is state id, address, serial, then type, and ParseBinaryStream reads in the
		/// same sequence. Byte widths of 1, 2, 4 and 1 follow the field types.
		/// </summary>
		public override void ToBinaryStream(System.IO.BinaryWriter writer) {
			try {
				this._stateId.ToBinaryStream(writer);
				this._deviceAddress.ToBinaryStream(writer);
				this._deviceSerial.ToBinaryStream(writer);
				this._deviceType.ToBinaryStream(writer);
			} catch (System.Exception) {
				throw;
			}
		}
		
		/// <summary>
		/// Four sequential reads run with no field skipped. A short stream fails at the first field
		/// it cannot fill, and Parsed becomes Failed.
		/// </summary>
		public override void ParseBinaryStream(System.IO.BinaryReader reader, Int32 count) {
			try {
				Globals.UnPack<TU8>(reader, out this._stateId);
				Globals.UnPack<TU16>(reader, out this._deviceAddress);
				Globals.UnPack<TU32>(reader, out this._deviceSerial);
				Globals.UnPack<TU8>(reader, out this._deviceType);
				this.Parsed = ParsedStatus.Complete;
			} catch (System.Exception) {
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}
		#endregion
	
	}
	
	/// <summary>
	/// Uses function id 8, outside the 20–25 range of the other messages in this namespace. Its
	/// request has no payload.
	/// </summary>
	[Request]
	internal class GetDeviceFirmwareVersions_Request : DeviceRequest<GetDeviceFirmwareVersions_Request> {
		// Id
		public const Byte Id = (Byte)8;
		// Constructors
		public GetDeviceFirmwareVersions_Request() {
		}
		
		#region Properties
		[DefaultValue(false)]
		public override Boolean IsInternal {
			get {
				return false;
			}
		}
		public override Byte Func_Id {
			get {
				return (Byte)8;
			}
		}
		public override String Func_Name {
			get {
				return ("GetDeviceFirmwareVersions");
			}
		}
		public override Byte Func_InterfaceId {
			get {
				return (Byte)255;
			}
		}
		public override TU16 DefaultTimeOut {
			get {
				return (TU16)3;
			}
		}
		#endregion
		#region Method Implementations
		/// <summary>
		/// Writes nothing, because the request has no fields.
		/// </summary>
		public override void ToBinaryStream(System.IO.BinaryWriter writer) {
		}
		/// <summary>
		/// Marks the request Complete without reading from the stream.
		/// </summary>
		public override void ParseBinaryStream(System.IO.BinaryReader reader, Int32 count) {
			try {
				this.Parsed = ParsedStatus.Complete;
			} catch (System.Exception) {
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}
		#endregion
	
	}
	
	/// <summary>
	/// Returns an array of DeviceFirmwareVersion entries for id 8.
	/// </summary>
	[Response]
	internal class GetDeviceFirmwareVersions_Response : DeviceResponse<GetDeviceFirmwareVersions_Response> {
		// Private Members
		private TArray<DeviceFirmwareVersion> _deviceFirmwareVersions = new TArray<DeviceFirmwareVersion>();
		// Id
		public const Byte Id = (Byte)8;
		// Constructors
		public GetDeviceFirmwareVersions_Response() {
		}
		
		/// <summary>
		/// Instantiation with initial values.
		/// <para></para>
		/// <param name="deviceFirmwareVersions">The Default Value for DeviceFirmwareVersions.</param>
		/// </summary>
		public GetDeviceFirmwareVersions_Response(TArray<DeviceFirmwareVersion> deviceFirmwareVersions) {
			this._deviceFirmwareVersions = deviceFirmwareVersions;
		}
		
		#region Properties
		/// <summary>
		/// Exposes the firmware versions as a plain array through TArray's conversions.
		/// </summary>
		public DeviceFirmwareVersion[] DeviceFirmwareVersions {
			get {
				return (DeviceFirmwareVersion[])(this._deviceFirmwareVersions);
			}
			set {
				this._deviceFirmwareVersions = ((TArray<DeviceFirmwareVersion>)(value));
			}
		}
		
		[DefaultValue(false)]
		public override Boolean IsInternal {
			get {
				return false;
			}
		}
		public override Byte Func_Id {
			get {
				return (Byte)8;
			}
		}
		public override String Func_Name {
			get {
				return ("GetDeviceFirmwareVersions");
			}
		}
		public override Byte Func_InterfaceId {
			get {
				return (Byte)255;
			}
		}
		public override TU16 DefaultTimeOut {
			get {
				return (TU16)3;
			}
		}
		#endregion
		#region Method Implementations
		/// <summary>
		/// The array is the only field, so its own serializer defines the entire payload.
		/// </summary>
		public override void ToBinaryStream(System.IO.BinaryWriter writer) {
			try {
				this._deviceFirmwareVersions.ToBinaryStream(writer);
			} catch (System.Exception) {
				throw;
			}
		}
		
		/// <summary>
		/// Unpacks the array, then marks the response Complete. On failure Parsed is set to Failed
		/// and the exception is rethrown.
		/// </summary>
		public override void ParseBinaryStream(System.IO.BinaryReader reader, Int32 count) {
			try {
				Globals.UnPack<TArray<DeviceFirmwareVersion>>(reader, out this._deviceFirmwareVersions);
				this.Parsed = ParsedStatus.Complete;
			} catch (System.Exception) {
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}
		#endregion
	
	}
	
	/// <summary>
	/// Opens a session with id 24. The request sends a TStringA description followed by a 32-bit
	/// timeout.
	/// </summary>
	[Request]
	internal class CreateSession_Request : DeviceRequest<CreateSession_Request> {
		// Private Members
		private TStringA _sessionDescription = new TStringA();
		/// <summary>
		/// This timeout is part of the payload and is separate from DefaultTimeOut, which belongs
		/// to the call itself.
		/// </summary>
		private TU32 _sessionTimeout = new TU32();
		// Id
		public const Byte Id = (Byte)24;
		// Constructors
		public CreateSession_Request() {
		}
		
		/// <summary>
		/// Instantiation with initial values.
		/// <para></para>
		/// <param name="sessionDescription">The Default Value for SessionDescription.</param>
		/// <param name="sessionTimeout">The Default Value for SessionTimeout.</param>
		/// </summary>
		public CreateSession_Request(TStringA sessionDescription, TU32 sessionTimeout) {
			// Both values are stored as given, without checks on length or range.
			this._sessionDescription = sessionDescription;
			this._sessionTimeout = sessionTimeout;
		}
		
		#region Properties
		public TStringA SessionDescription {
			get {
				return this._sessionDescription;
			}
			set {
				this._sessionDescription = value;
			}
		}
		
		public TU32 SessionTimeout {
			get {
				return this._sessionTimeout;
			}
			set {
				this._sessionTimeout = value;
			}
		}
		
		[DefaultValue(false)]
		public override Boolean IsInternal {
			get {
				return false;
			}
		}
		public override Byte Func_Id {
			get {
				return (Byte)24;
			}
		}
		public override String Func_Name {
			get {
				return ("CreateSession");
			}
		}
		public override Byte Func_InterfaceId {
			get {
				return (Byte)255;
			}
		}
		public override TU16 DefaultTimeOut {
			get {
				return (TU16)3;
			}
		}
		#endregion
		#region Method Implementations
		/// <summary>
		/// Writes the description before the timeout. Reading them in another order would treat
		/// string bytes as the number.
		/// </summary>
		public override void ToBinaryStream(System.IO.BinaryWriter writer) {
			try {
				this._sessionDescription.ToBinaryStream(writer);
				this._sessionTimeout.ToBinaryStream(writer);
			} catch (System.Exception) {
				throw;
			}
		}
		
		/// <summary>
		/// Reads the description, then the timeout. Parsed is set to Complete only after both reads
		/// succeed.
		/// </summary>
		public override void ParseBinaryStream(System.IO.BinaryReader reader, Int32 count) {
			try {
				Globals.UnPack<TStringA>(reader, out this._sessionDescription);
				Globals.UnPack<TU32>(reader, out this._sessionTimeout);
				this.Parsed = ParsedStatus.Complete;
			} catch (System.Exception) {
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}
		#endregion
	
	}
	
	/// <summary>
	/// Answers id 24 with a 32-bit session id. ResumeSession_Request carries a field of the same
	/// type.
	/// </summary>
	[Response]
	internal class CreateSession_Response : DeviceResponse<CreateSession_Response> {
		// Private Members
		private TU32 _sessionId = new TU32();
		// Id
		public const Byte Id = (Byte)24;
		// Constructors
		public CreateSession_Response() {
		}
		
		/// <summary>
		/// Instantiation with initial values.
		/// <para></para>
		/// <param name="sessionId">The Default Value for SessionId.</param>
		/// </summary>
		public CreateSession_Response(TU32 sessionId) {
			this._sessionId = sessionId;
		}
		
		#region Properties
		public TU32 SessionId {
			get {
				return this._sessionId;
			}
			set {
				this._sessionId = value;
			}
		}
		
		[DefaultValue(false)]
		public override Boolean IsInternal {
			get {
				return false;
			}
		}
		public override Byte Func_Id {
			get {
				return (Byte)24;
			}
		}
		public override String Func_Name {
			get {
				return ("CreateSession");
			}
		}
		public override Byte Func_InterfaceId {
			get {
				return (Byte)255;
			}
		}
		public override TU16 DefaultTimeOut {
			get {
				return (TU16)3;
			}
		}
		#endregion
		#region Method Implementations
		/// <summary>
		/// The session id is the only field written.
		/// </summary>
		public override void ToBinaryStream(System.IO.BinaryWriter writer) {
			try {
				this._sessionId.ToBinaryStream(writer);
			} catch (System.Exception) {
				throw;
			}
		}
		
		/// <summary>
		/// Unpacks the session id, then marks the response Complete.
		/// </summary>
		public override void ParseBinaryStream(System.IO.BinaryReader reader, Int32 count) {
			try {
				Globals.UnPack<TU32>(reader, out this._sessionId);
				this.Parsed = ParsedStatus.Complete;
			} catch (System.Exception) {
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}
		#endregion
	
	}
	
	/// <summary>
	/// Resumes a session with id 25, sending only the 32-bit session id.
	/// </summary>
	[Request]
	internal class ResumeSession_Request : DeviceRequest<ResumeSession_Request> {
		// Private Members
		private TU32 _sessionId = new TU32();
		// Id
		public const Byte Id = (Byte)25;
		// Constructors
		public ResumeSession_Request() {
		}
		
		/// <summary>
		/// Instantiation with initial values.
		/// <para></para>
		/// <param name="sessionId">The Default Value for SessionId.</param>
		/// </summary>
		public ResumeSession_Request(TU32 sessionId) {
			this._sessionId = sessionId;
		}
		
		#region Properties
		public TU32 SessionId {
			get {
				return this._sessionId;
			}
			set {
				this._sessionId = value;
			}
		}
		
		[DefaultValue(false)]
		public override Boolean IsInternal {
			get {
				return false;
			}
		}
		public override Byte Func_Id {
			get {
				return (Byte)25;
			}
		}
		public override String Func_Name {
			get {
				return ("ResumeSession");
			}
		}
		public override Byte Func_InterfaceId {
			get {
				return (Byte)255;
			}
		}
		public override TU16 DefaultTimeOut {
			get {
				return (TU16)3;
			}
		}
		#endregion
		#region Method Implementations
		/// <summary>
		/// Writes just the session id, using the same layout that CreateSession_Response uses for
		/// its field.
		/// </summary>
		public override void ToBinaryStream(System.IO.BinaryWriter writer) {
			try {
				this._sessionId.ToBinaryStream(writer);
			} catch (System.Exception) {
				throw;
			}
		}
		
		/// <summary>
		/// Reads the session id back. On failure Parsed is set to Failed and the exception is
		/// rethrown to the caller.
		/// </summary>
		public override void ParseBinaryStream(System.IO.BinaryReader reader, Int32 count) {
			try {
				Globals.UnPack<TU32>(reader, out this._sessionId);
				this.Parsed = ParsedStatus.Complete;
			} catch (System.Exception) {
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}
		#endregion
	
	}
}
