namespace Brimeto.Core.Supervisor 
{
	#region class: ClearLogData_Request

	/// <summary>
	/// Clears a log file.
	/// 
	/// </summary>
	[System.Obsolete]
	[Brimeto.Types.Request()]
	internal class ClearLogData_Request : Brimeto.Types.Devices.DeviceRequest<ClearLogData_Request> {
		
		/// <summary>
		/// The device type is the first field on the wire.
		/// </summary>
		private Brimeto.Types.TU8 _DeviceType;
		
		/// <summary>
		/// The device serial follows the type in the stream.
		/// </summary>
		private Brimeto.Types.TU32 _DeviceSerial;
		
		/// <summary>
		/// The file area starts at None until it is set or parsed.
		/// </summary>
		private Brimeto.Core.FileTransfer.FileArea _FileArea;
		
		/// <summary>
		/// Id must equal Func_Id and the Id of ClearLogData_Response. The request and its response
		/// share one function number, and that shared number is how they are matched.
		/// </summary>
		public const byte Id = ((byte)(42));
		
		/// <summary>
		/// Device Type
		/// </summary>
		public Brimeto.Types.TU8 DeviceType {
			get {
				return this._DeviceType;
			}
			set {
				this._DeviceType = value;
			}
		}
		
		/// <summary>
		/// Device Serial
		/// </summary>
		public Brimeto.Types.TU32 DeviceSerial {
			get {
				return this._DeviceSerial;
			}
			set {
				this._DeviceSerial = value;
			}
		}
		
		public Brimeto.Core.FileTransfer.FileArea FileArea {
			get {
				return _FileArea;
			}
			set {
				_FileArea = value;
			}
		}
		
		/// <summary>
		/// The DefaultValue attribute only gives tooling a default; the value actually reported is
		/// the one returned by the getter.
		/// </summary>
		[System.ComponentModel.DefaultValue(false)]
		public override bool IsInternal {
			get {
				return false;
			}
		}
		
		/// <summary>
		/// Func ID
		/// </summary>
		public override byte Func_Id {
			get {
				return 42;
			}
		}
		
		/// <summary>
		/// Func Name
		/// </summary>
		public override string Func_Name {
			get {
				return "ClearLogData";
			}
		}
		
		/// <summary>
		/// Interface ID
		/// </summary>
		public override byte Func_InterfaceId {
			get {
				// Every message in this file reports interface 255, so Func_Id alone tells them
				// apart within that interface.
				return ((byte)(255));
			}
		}
		
		/// <summary>
		/// Default Timeout
		/// </summary>
		public override Brimeto.Types.TU16 DefaultTimeOut {
			get {
				// Both halves of this exchange use the same timeout value; keep them equal when
				// changing either one.
				return ((Brimeto.Types.TU16)(5));
			}
		}
		
		/// <summary>
		/// Contructor for class: ClearLogData_Request
		/// </summary>
		public ClearLogData_Request() {
			// The default constructor fills every field with a fresh empty value, so a message
			// built this way can be written out without null checks.
			this._DeviceType = new Brimeto.Types.TU8();
			this._DeviceSerial = new Brimeto.Types.TU32();
			this._FileArea = Brimeto.Core.FileTransfer.FileArea.None;
		}
		
		/// <summary>
		/// Constructs an instance of ClearLogData_Request
		/// with the following required fields:
		/// 1. DeviceType
		/// 2. DeviceSerial
		/// 3. FileArea
		/// </summary>
		/// <param name="deviceType">Device Type</param>
		/// <param name="deviceSerial">Device Serial</param>
		/// <param name="fileArea">File Area</param>
		public ClearLogData_Request(
				Brimeto.Types.TU8 deviceType, 
				Brimeto.Types.TU32 deviceSerial, 
				Brimeto.Core.FileTransfer.FileArea fileArea) {
			// The values are stored as given. No null check is made, so a null argument is only
			// noticed when the message is written.
			this._DeviceType = deviceType;
			this._DeviceSerial = deviceSerial;
			this._FileArea = fileArea;
		}

		/// <summary>
		/// Parses binary stream for class: ClearLogData_Request
		/// </summary>
		/// <param name="reader">Binary Reader</param>
		/// <param name="count">Item count to parse</param>
		public override void ParseBinaryStream(System.IO.BinaryReader reader, int count) {
			// If any read throws, Parsed is set to Failed and the exception is rethrown, so
			// callers see both. Fields unpacked before the failure keep their new values.
			try {
				// Fields are unpacked strictly in wire order: device type, then serial, then file
				// area. Reordering these reads shifts every later field onto the wrong bytes.
				Brimeto.Types.Globals.UnPack<Brimeto.Types.TU8>(reader, out _DeviceType);
				Brimeto.Types.Globals.UnPack<Brimeto.Types.TU32>(reader, out _DeviceSerial);
				// The enum is read after the device type and serial, so this field must stay
				// third, in step with the order the constructor lists the fields.
				this._FileArea = ((Brimeto.Core.FileTransfer.FileArea)(Brimeto.Types.Devices.CalrivoSerializeRoot.ReadEnum<Brimeto.Core.FileTransfer.FileArea>(reader)));
				this.Parsed = Brimeto.Types.ParsedStatus.Complete;
			}
			catch (System.Exception) {
				this.Parsed = Brimeto.Types.ParsedStatus.Failed;
				throw;
			}
		}
	}
	#endregion
	#region class: ClearLogData_Response

	/// <summary>
	/// Clears a log file.
	/// 
	/// </summary>
	[System.Obsolete]
	[Brimeto.Types.Response()]
	internal class ClearLogData_Response : Brimeto.Types.Devices.DeviceResponse<ClearLogData_Response> {
		
		public const byte Id = ((byte)(42));
		
		[System.ComponentModel.DefaultValue(false)]
		public override bool IsInternal {
			get {
				return false;
			}
		}
		
		/// <summary>
		/// Func ID
		/// </summary>
		public override byte Func_Id {
			get {
				return 42;
			}
		}
		
		/// <summary>
		/// Func Name
		/// </summary>
		public override string Func_Name {
			get {
				return "ClearLogData";
			}
		}
		
		/// <summary>
		/// Interface ID
		/// </summary>
		public override byte Func_InterfaceId {
			get {
				return ((byte)(255));
			}
		}
		
		/// <summary>
		/// Default Timeout
		/// </summary>
		public override Brimeto.Types.TU16 DefaultTimeOut {
			get {
				return ((Brimeto.Types.TU16)(5));
			}
		}
		
		/// <summary>
		/// Contructor for class: ClearLogData_Response
		/// </summary>
		public ClearLogData_Response() {
		}
		
		/// <summary>
		/// Serializes to a binary stream for class: ClearLogData_Response
		/// </summary>
		/// <param name="writer">Binary Writer</param>
		public override void ToBinaryStream(System.IO.BinaryWriter writer) {
		}
		
		/// <summary>
		/// Parses binary stream for class: ClearLogData_Response
		/// </summary>
		/// <param name="reader">Binary Reader</param>
		/// <param name="count">Item count to parse</param>
		public override void ParseBinaryStream(System.IO.BinaryReader reader, int count) {
			// This response has no fields, so parsing consumes no bytes and only marks the message
			// complete.
			try {
				this.Parsed = Brimeto.Types.ParsedStatus.Complete;
			}
			catch (System.Exception) {
				this.Parsed = Brimeto.Types.ParsedStatus.Failed;
				throw;
			}
		}
	}
	#endregion
	#region class: RegisterClientToSupervisor2_Request

	/// <summary>
	/// Register client to supervisor. ( e137 )
	/// Owner info has flags, clientId and name.
	/// </summary>
	[Brimeto.Types.Request()]
	internal class RegisterClientToSupervisor2_Request : Brimeto.Types.Devices.DeviceRequest<RegisterClientToSupervisor2_Request> {
		
		private Brimeto.Types.TU32 _Flags;
		
		private Brimeto.Types.TU32 _ClientId;
		
		private Brimeto.Types.TStringA _ClientName;
		
		/// <summary>
		/// Id 43 is shared with RegisterClientToSupervisor2_Response.
		/// </summary>
		public const byte Id = ((byte)(43));
		
		/// <summary>
		/// Result flags. Use zero default value
		/// </summary>
		public Brimeto.Types.TU32 Flags {
			get {
				return this._Flags;
			}
			set {
				this._Flags = value;
			}
		}
		
		/// <summary>
		/// ClientInstance
		/// </summary>
		public Brimeto.Types.TU32 ClientId {
			get {
				return this._ClientId;
			}
			set {
				this._ClientId = value;
			}
		}
		
		/// <summary>
		/// Client name;
		/// </summary>
		public Brimeto.Types.TStringA ClientName {
			get {
				return this._ClientName;
			}
			set {
				this._ClientName = value;
			}
		}
		
		/// <summary>
		/// IsInternal returns true only for the RegisterClientToSupervisor2 pair; every other
		/// message here returns false.
		/// </summary>
		[System.ComponentModel.DefaultValue(false)]
		public override bool IsInternal {
			get {
				return true;
			}
		}
		
		/// <summary>
		/// Func ID
		/// </summary>
		public override byte Func_Id {
			get {
				return 43;
			}
		}
		
		/// <summary>
		/// Func Name
		/// </summary>
		public override string Func_Name {
			get {
				return "RegisterClientToSupervisor2";
			}
		}
		
		/// <summary>
		/// Interface ID
		/// </summary>
		public override byte Func_InterfaceId {
			get {
				return ((byte)(255));
			}
		}
		
		/// <summary>
		/// Default Timeout
		/// </summary>
		public override Brimeto.Types.TU16 DefaultTimeOut {
			get {
				// Both halves of the registration exchange use a timeout of 3.
				return ((Brimeto.Types.TU16)(3));
			}
		}
		
		/// <summary>
		/// Contructor for class: RegisterClientToSupervisor2_Request
		/// </summary>
		public RegisterClientToSupervisor2_Request() {
			// Flags starts at its empty value, which matches the "use zero default value" rule in
			// the property comment.
			this._Flags = new Brimeto.Types.TU32();
			this._ClientId = new Brimeto.Types.TU32();
			this._ClientName = new Brimeto.Types.TStringA();
		}
		
		/// <summary>
		/// Constructs an instance of RegisterClientToSupervisor2_Request
		/// with the following required fields:
		/// 1. Flags
		/// 2. ClientId
		/// 3. ClientName
		/// </summary>
		/// <param name="flags">Result flags. Use zero default value</param>
		/// <param name="clientId">ClientInstance</param>
		/// <param name="clientName">Client name;</param>
		public RegisterClientToSupervisor2_Request(
				Brimeto.Types.TU32 flags, 
				Brimeto.Types.TU32 clientId, 
				Brimeto.Types.TStringA clientName) {
			this._Flags = flags;
			this._ClientId = clientId;
			this._ClientName = clientName;
		}
		
		/// <summary>
		/// Serializes to a binary stream for class: RegisterClientToSupervisor2_Request
		/// </summary>
		/// <param name="writer">Binary Writer</param>
		public override void ToBinaryStream(System.IO.BinaryWriter writer) {
			// A failed write is rethrown unchanged. Bytes already written before the failure stay
			// in the writer.
			try {
				// Write order is flags, client id, then name; a reader on the other side must
				// consume them in the same order.
				Flags.ToBinaryStream(writer);
				ClientId.ToBinaryStream(writer);
				ClientName.ToBinaryStream(writer);
			}
			catch (System.Exception) {
				throw;
			}
		}
	}
	#endregion
	#region class: RegisterClientToSupervisor2_Response

	/// <summary>
	/// Register client to supervisor response message. ( e137).
	/// This message will return supervisor configurations.
	/// </summary>
	[Brimeto.Types.Response()]
	internal class RegisterClientToSupervisor2_Response : Brimeto.Types.Devices.DeviceResponse<RegisterClientToSupervisor2_Response> {
		
		private ClientRegisterErrorFlags _Result;
		
		private Brimeto.Core.CommonTypes.DeviceInstance _SupervisorInstance;
		
		private ClientInfo _Information;
		
		private Brimeto.Types.TArray<ClientInfo> _Duplicates;
		
		/// <summary>
		/// Must match Func_Id and the request Id, 43.
		/// </summary>
		public const byte Id = ((byte)(43));
		
		/// <summary>
		/// Result flags. Use zero default value
		/// </summary>
		public ClientRegisterErrorFlags Result {
			get {
				return this._Result;
			}
			set {
				this._Result = value;
			}
		}
		
		/// <summary>
		/// Supervisor device instance
		/// </summary>
		public Brimeto.Core.CommonTypes.DeviceInstance SupervisorInstance {
			get {
				return this._SupervisorInstance;
			}
			set {
				this._SupervisorInstance = value;
			}
		}
		
		public ClientInfo Information {
			get {
				return this._Information;
			}
			set {
				this._Information = value;
			}
		}
		
		public ClientInfo[] Duplicates {
			get {
				// Reads and writes go through a conversion between TArray and a plain array, so
				// this property exchanges the array form rather than the stored TArray field.
				return ((ClientInfo[])(this._Duplicates));
			}
			set {
				this._Duplicates = ((Brimeto.Types.TArray<ClientInfo>)(value));
			}
		}
		
		[System.ComponentModel.DefaultValue(false)]
		public override bool IsInternal {
			get {
				return true;
			}
		}
		
		/// <summary>
		/// Func ID
		/// </summary>
		public override byte Func_Id {
			get {
				return 43;
			}
		}
		
		/// <summary>
		/// Func Name
		/// </summary>
		public override string Func_Name {
			get {
				return "RegisterClientToSupervisor2";
			}
		}
		
		/// <summary>
		/// Interface ID
		/// </summary>
		public override byte Func_InterfaceId {
			get {
				return ((byte)(255));
			}
		}
		
		/// <summary>
		/// Default Timeout
		/// </summary>
		public override Brimeto.Types.TU16 DefaultTimeOut {
			get {
				return ((Brimeto.Types.TU16)(3));
			}
		}
		
		/// <summary>
		/// Contructor for class: RegisterClientToSupervisor2_Response
		/// </summary>
		public RegisterClientToSupervisor2_Response() {
			// Result starts at None, and the other fields start as empty objects, so an unparsed
			// response still has non-null members.
			this._Result = ClientRegisterErrorFlags.None;
			this._SupervisorInstance = new Brimeto.Core.CommonTypes.DeviceInstance();
			this._Information = new ClientInfo();
			this._Duplicates = new Brimeto.Types.TArray<ClientInfo>();
		}
		
		/// <summary>
		/// Constructs an instance of RegisterClientToSupervisor2_Response
		/// with the following required fields:
		/// 1. result
		/// 2. supervisorInstance
		/// 3. information
		/// 4. duplicates
		/// </summary>
		/// <param name="result">Result flags. Use zero default value</param>
		/// <param name="supervisorInstance">Supervisor device instance</param>
		public RegisterClientToSupervisor2_Response(
				ClientRegisterErrorFlags result, 
				Brimeto.Core.CommonTypes.DeviceInstance supervisorInstance, 
				ClientInfo information, 
				Brimeto.Types.TArray<ClientInfo> duplicates) {
			// The duplicates list is stored as passed, with no copy, so later changes made by the
			// caller show through this response.
			this._Result = result;
			this._SupervisorInstance = supervisorInstance;
			this._Information = information;
			this._Duplicates = duplicates;
		}
	}
	#endregion
	#region class: CapabilityRootCause_Request

	/// <summary>
	/// Gets root-cause reasons why specific capability is not available (reasons might change on runtime). ( e138 )
	/// First resolve reasons.
	/// Also tries to fix issues.
	/// </summary>
	[Brimeto.Types.Request()]
	internal class CapabilityRootCause_Request : Brimeto.Types.Devices.DeviceRequest<CapabilityRootCause_Request> {
		
		private CapabilityStatusType _CapabilityStatusType;
		
		/// <summary>
		/// Id 44 is shared by the capability root-cause request and its response.
		/// </summary>
		public const byte Id = ((byte)(44));
		
		public CapabilityStatusType CapabilityStatusType {
			get {
				return this._CapabilityStatusType;
			}
			set {
				this._CapabilityStatusType = value;
			}
		}
		
		[System.ComponentModel.DefaultValue(false)]
		public override bool IsInternal {
			get {
				return false;
			}
		}
		
		/// <summary>
		/// Func ID
		/// </summary>
		public override byte Func_Id {
			get {
				return 44;
			}
		}
		
		/// <summary>
		/// Func Name
		/// </summary>
		public override string Func_Name {
			get {
				return "CapabilityRootCause";
			}
		}
		
		/// <summary>
		/// Interface ID
		/// </summary>
		public override byte Func_InterfaceId {
			get {
				return ((byte)(255));
			}
		}
		
		/// <summary>
		/// Default Timeout
		/// </summary>
		public override Brimeto.Types.TU16 DefaultTimeOut {
			get {
				// A timeout of zero is returned here as well as in the matching response; any
				// change should be kept in step across the pair.
				return ((Brimeto.Types.TU16)(0));
			}
		}
		
		/// <summary>
		/// Contructor for class: CapabilityRootCause_Request
		/// </summary>
		public CapabilityRootCause_Request() {
			// The field starts at None until it is set or parsed.
			this._CapabilityStatusType = CapabilityStatusType.None;
		}
		
		/// <summary>
		/// Constructs an instance of CapabilityRootCause_Request
		/// with the following required fields:
		/// 1. capabilityStatusType
		/// </summary>
		public CapabilityRootCause_Request(CapabilityStatusType capabilityStatusType) {
			this._CapabilityStatusType = capabilityStatusType;
		}
		
		/// <summary>
		/// Serializes to a binary stream for class: CapabilityRootCause_Request
		/// </summary>
		/// <param name="writer">Binary Writer</param>
		public override void ToBinaryStream(System.IO.BinaryWriter writer) {
			try {
				// The enum is written through WriteEnum so that its encoding matches ReadEnum in
				// ParseBinaryStream; writing the raw value another way would break the round trip.
				Brimeto.Types.Devices.CalrivoSerializeRoot.WriteEnum<CapabilityStatusType>(this._CapabilityStatusType, writer);
			}
			catch (System.Exception) {
				throw;
			}
		}
		
		/// <summary>
		/// Parses binary stream for class: CapabilityRootCause_Request
		/// </summary>
		/// <param name="reader">Binary Reader</param>
		/// <param name="count">Item count to parse</param>
		public override void ParseBinaryStream(System.IO.BinaryReader reader, int count) {
			try {
				// The value from ReadEnum is cast back to CapabilityStatusType. That cast does not
				// reject numbers outside the declared members.
				this._CapabilityStatusType = ((CapabilityStatusType)(Brimeto.Types.Devices.CalrivoSerializeRoot.ReadEnum<CapabilityStatusType>(reader)));
				this.Parsed = Brimeto.Types.ParsedStatus.Complete;
			}
			catch (System.Exception) {
				this.Parsed = Brimeto.Types.ParsedStatus.Failed;
				throw;
			}
		}
	}
	#endregion
	#region class: CapabilityRootCause_Response

	/// <summary>
	/// Gets root-cause reasons why specific capability is not available (reasons might change on runtime). ( e138 )
	/// 
	/// </summary>
	[Brimeto.Types.Response()]
	internal class CapabilityRootCause_Response : Brimeto.Types.Devices.DeviceResponse<CapabilityRootCause_Response> {
		
		private Brimeto.Types.TArray<Brimeto.Types.TU16> _RootCauses;
		
		private Brimeto.Types.TArray<Brimeto.Types.TU16> _MainCapabilities;
		
		public const byte Id = ((byte)(44));
		
		public Brimeto.Types.TU16[] RootCauses {
			get {
				return ((Brimeto.Types.TU16[])(this._RootCauses));
			}
			set {
				this._RootCauses = ((Brimeto.Types.TArray<Brimeto.Types.TU16>)(value));
			}
		}
		
		public Brimeto.Types.TU16[] MainCapabilities {
			get {
				return ((Brimeto.Types.TU16[])(this._MainCapabilities));
			}
			set {
				this._MainCapabilities = ((Brimeto.Types.TArray<Brimeto.Types.TU16>)(value));
			}
		}
		
		[System.ComponentModel.DefaultValue(false)]
		public override bool IsInternal {
			get {
				return false;
			}
		}
		
		/// <summary>
		/// Func ID
		/// </summary>
		public override byte Func_Id {
			get {
				return 44;
			}
		}
		
		/// <summary>
		/// Func Name
		/// </summary>
		public override string Func_Name {
			get {
				return "CapabilityRootCause";
			}
		}
		
		/// <summary>
		/// Interface ID
		/// </summary>
		public override byte Func_InterfaceId {
			get {
				return ((byte)(255));
			}
		}
		
		/// <summary>
		/// Default Timeout
		/// </summary>
		public override Brimeto.Types.TU16 DefaultTimeOut {
			get {
				return ((Brimeto.Types.TU16)(0));
			}
		}
		
		/// <summary>
		/// Contructor for class: CapabilityRootCause_Response
		/// </summary>
		public CapabilityRootCause_Response() {
			// Both arrays start empty rather than null, so serializing a default response writes
			// two empty arrays.
			this._RootCauses = new Brimeto.Types.TArray<Brimeto.Types.TU16>();
			this._MainCapabilities = new Brimeto.Types.TArray<Brimeto.Types.TU16>();
		}
		
		/// <summary>
		/// Constructs an instance of CapabilityRootCause_Response
		/// with the following required fields:
		/// 1. rootCauses
		/// 2. mainCapabilities
		/// </summary>
		public CapabilityRootCause_Response(
				Brimeto.Types.TArray<Brimeto.Types.TU16> rootCauses, 
				Brimeto.Types.TArray<Brimeto.Types.TU16> mainCapabilities) {
			this._RootCauses = rootCauses;
			this._MainCapabilities = mainCapabilities;
		}
		
		/// <summary>
		/// Serializes to a binary stream for class: CapabilityRootCause_Response
		/// </summary>
		/// <param name="writer">Binary Writer</param>
		public override void ToBinaryStream(System.IO.BinaryWriter writer) {
			try {
				// Root causes are written before main capabilities, and ParseBinaryStream reads
				// them in that same order. Each array carries its own framing through TArray, so
				// an empty array still takes up space in the stream.
				_RootCauses.ToBinaryStream(writer);
				_MainCapabilities.ToBinaryStream(writer);
			}
			catch (System.Exception) {
				throw;
			}
		}
		
		/// <summary>
		/// Parses binary stream for class: CapabilityRootCause_Response
		/// </summary>
		/// <param name="reader">Binary Reader</param>
		/// <param name="count">Item count to parse</param>
		public override void ParseBinaryStream(System.IO.BinaryReader reader, int count) {
			try {
				// Each UnPack replaces the whole array field with a new instance read from the
				// stream.
				Brimeto.Types.Globals.UnPack<Brimeto.Types.TArray<Brimeto.Types.TU16>>(reader, out _RootCauses);
				Brimeto.Types.Globals.UnPack<Brimeto.Types.TArray<Brimeto.Types.TU16>>(reader, out _MainCapabilities);
				this.Parsed = Brimeto.Types.ParsedStatus.Complete;
			}
			catch (System.Exception) {
				this.Parsed = Brimeto.Types.ParsedStatus.Failed;
				throw;
			}
		}
	}
	#endregion
	#region class: TryUnlockWithPin_Request

	/// <summary>
	/// Try to unlock SIM using PIN.
	/// </summary>
	[Brimeto.Types.Request()]
	internal class TryUnlockWithPin_Request : Brimeto.Types.Devices.DeviceRequest<TryUnlockWithPin_Request> {
		
		private Brimeto.Types.TStringA _Code;
		
		/// <summary>
		/// Id 45 is shared by the PIN request and its response.
		/// </summary>
		public const byte Id = ((byte)(45));
		
		/// <summary>
		/// PIN code to unlock
		/// </summary>
		public Brimeto.Types.TStringA Code {
			get {
				return this._Code;
			}
			set {
				this._Code = value;
			}
		}
		
		[System.ComponentModel.DefaultValue(false)]
		public override bool IsInternal {
			get {
				return false;
			}
		}
		
		/// <summary>
		/// Func ID
		/// </summary>
		public override byte Func_Id {
			get {
				return 45;
			}
		}
		
		/// <summary>
		/// Func Name
		/// </summary>
		public override string Func_Name {
			get {
				return "TryUnlockWithPin";
			}
		}
		
		/// <summary>
		/// Interface ID
		/// </summary>
		public override byte Func_InterfaceId {
			get {
				return ((byte)(255));
			}
		}
		
		/// <summary>
		/// Default Timeout
		/// </summary>
		public override Brimeto.Types.TU16 DefaultTimeOut {
			get {
				return ((Brimeto.Types.TU16)(2));
			}
		}
		
		/// <summary>
		/// Contructor for class: TryUnlockWithPin_Request
		/// </summary>
		public TryUnlockWithPin_Request() {
			// An empty TStringA stands in until a code is set, so writing a default request does
			// not dereference null.
			this._Code = new Brimeto.Types.TStringA();
		}
		
		/// <summary>
		/// Constructs an instance of TryUnlockWithPin_Request
		/// with the following required fields:
		/// 1. code
		/// </summary>
		/// <param name="code">PIN code to unlock</param>
		public TryUnlockWithPin_Request(Brimeto.Types.TStringA code) {
			this._Code = code;
		}
		
		/// <summary>
		/// Serializes to a binary stream for class: TryUnlockWithPin_Request
		/// </summary>
		/// <param name="writer">Binary Writer</param>
		public override void ToBinaryStream(System.IO.BinaryWriter writer) {
			try {
				// The code is serialized as a TStringA, the same type that ParseBinaryStream
				// unpacks, so both sides agree on the string framing.
				Code.ToBinaryStream(writer);
			}
			catch (System.Exception) {
				throw;
			}
		}
		
		/// <summary>
		/// Parses binary stream for class: TryUnlockWithPin_Request
		/// </summary>
		/// <param name="reader">Binary Reader</param>
		/// <param name="count">Item count to parse</param>
		public override void ParseBinaryStream(System.IO.BinaryReader reader, int count) {
			try {
				Brimeto.Types.Globals.UnPack<Brimeto.Types.TStringA>(reader, out _Code);
				this.Parsed = Brimeto.Types.ParsedStatus.Complete;
			}
			catch (System.Exception) {
				this.Parsed = Brimeto.Types.ParsedStatus.Failed;
				throw;
			}
		}
	}
	#endregion
	#region class: TryUnlockWithPin_Response

	/// <summary>
	/// Try unlock with PIN response.
	/// </summary>
	[Brimeto.Types.Response()]
	internal class TryUnlockWithPin_Response : Brimeto.Types.Devices.DeviceResponse<TryUnlockWithPin_Response> {
		
		private Brimeto.Types.TBool _UnlockSuccessful;
		
		private Brimeto.Types.TU8 _TriesRemaining;
		
		public const byte Id = ((byte)(45));
		
		/// <summary>
		/// Was unlock successful.
		/// </summary>
		public Brimeto.Types.TBool UnlockSuccessful {
			get {
				return this._UnlockSuccessful;
			}
			set {
				this._UnlockSuccessful = value;
			}
		}
		
		/// <summary>
		/// Tries remaining.
		/// </summary>
		public Brimeto.Types.TU8 TriesRemaining {
			get {
				return this._TriesRemaining;
			}
			set {
				this._TriesRemaining = value;
			}
		}
		
		[System.ComponentModel.DefaultValue(false)]
		public override bool IsInternal {
			get {
				return false;
			}
		}
		
		/// <summary>
		/// Func ID
		/// </summary>
		public override byte Func_Id {
			get {
				return 45;
			}
		}
		
		/// <summary>
		/// Func Name
		/// </summary>
		public override string Func_Name {
			get {
				return "TryUnlockWithPin";
			}
		}
		
		/// <summary>
		/// Interface ID
		/// </summary>
		public override byte Func_InterfaceId {
			get {
				return ((byte)(255));
			}
		}
		
		/// <summary>
		/// Default Timeout
		/// </summary>
		public override Brimeto.Types.TU16 DefaultTimeOut {
			get {
				return ((Brimeto.Types.TU16)(2));
			}
		}
		
		/// <summary>
		/// Contructor for class: TryUnlockWithPin_Response
		/// </summary>
		public TryUnlockWithPin_Response() {
			this._UnlockSuccessful = new Brimeto.Types.TBool();
			this._TriesRemaining = new Brimeto.Types.TU8();
		}
		
		/// <summary>
		/// Constructs an instance of TryUnlockWithPin_Response
		/// with the following required fields:
		/// 1. unlockSuccessful
		/// 2. triesRemaining
		/// </summary>
		/// <param name="unlockSuccessful">Was unlock successful.</param>
		/// <param name="triesRemaining">Tries remaining.</param>
		public TryUnlockWithPin_Response(Brimeto.Types.TBool unlockSuccessful, Brimeto.Types.TU8 triesRemaining) {
			this._UnlockSuccessful = unlockSuccessful;
			this._TriesRemaining = triesRemaining;
		}
		
		/// <summary>
		/// Serializes to a binary stream for class: TryUnlockWithPin_Response
		/// </summary>
		/// <param name="writer">Binary Writer</param>
		public override void ToBinaryStream(System.IO.BinaryWriter writer) {
			try {
				// The success flag comes before the remaining-tries count, and ParseBinaryStream
				// expects that order.
				UnlockSuccessful.ToBinaryStream(writer);
				TriesRemaining.ToBinaryStream(writer);
			}
			catch (System.Exception) {
				throw;
			}
		}
		
		/// <summary>
		/// Parses binary stream for class: TryUnlockWithPin_Response
		/// </summary>
		/// <param name="reader">Binary Reader</param>
		/// <param name="count">Item count to parse</param>
		public override void ParseBinaryStream(System.IO.BinaryReader reader, int count) {
			try {
				// A stream that ends after the flag makes the second UnPack throw, which leaves
				// Parsed at Failed while UnlockSuccessful has already been updated.
				Brimeto.Types.Globals.UnPack<Brimeto.Types.TBool>(reader, out _UnlockSuccessful);
				Brimeto.Types.Globals.UnPack<Brimeto.Types.TU8>(reader, out _TriesRemaining);
				this.Parsed = Brimeto.Types.ParsedStatus.Complete;
			}
			catch (System.Exception) {
				this.Parsed = Brimeto.Types.ParsedStatus.Failed;
				throw;
			}
		}
	}
	#endregion
	#region class: UnlockWithPuk_Request

	/// <summary>
	/// Unlock with PUK.
	/// </summary>
	[Brimeto.Types.Request()]
	internal class UnlockWithPuk_Request : Brimeto.Types.Devices.DeviceRequest<UnlockWithPuk_Request> {
		
		private Brimeto.Types.TStringA _Code;
		
		/// <summary>
		/// Id 46 is shared by the PUK request and its response.
		/// </summary>
		public const byte Id = ((byte)(46));
		
		/// <summary>
		/// PUK code.
		/// </summary>
		public Brimeto.Types.TStringA Code {
			get {
				return this._Code;
			}
			set {
				this._Code = value;
			}
		}
		
		[System.ComponentModel.DefaultValue(false)]
		public override bool IsInternal {
			get {
				return false;
			}
		}
		
		/// <summary>
		/// Func ID
		/// </summary>
		public override byte Func_Id {
			get {
				return 46;
			}
		}
		
		/// <summary>
		/// Func Name
		/// </summary>
		public override string Func_Name {
			get {
				return "UnlockWithPuk";
			}
		}
		
		/// <summary>
		/// Interface ID
		/// </summary>
		public override byte Func_InterfaceId {
			get {
				return ((byte)(255));
			}
		}
		
		/// <summary>
		/// Default Timeout
		/// </summary>
		public override Brimeto.Types.TU16 DefaultTimeOut {
			get {
				return ((Brimeto.Types.TU16)(3));
			}
		}
		
		/// <summary>
		/// Contructor for class: UnlockWithPuk_Request
		/// </summary>
		public UnlockWithPuk_Request() {
			this._Code = new Brimeto.Types.TStringA();
		}
		
		/// <summary>
		/// Constructs an instance of UnlockWithPuk_Request
		/// with the following required fields:
		/// 1. code
		/// </summary>
		/// <param name="code">PUK code.</param>
		public UnlockWithPuk_Request(Brimeto.Types.TStringA code) {
			this._Code = code;
		}
		
		/// <summary>
		/// Serializes to a binary stream for class: UnlockWithPuk_Request
		/// </summary>
		/// <param name="writer">Binary Writer</param>
		public override void ToBinaryStream(System.IO.BinaryWriter writer) {
			try {
				// This uses the same single-string layout as TryUnlockWithPin_Request, so changes
				// to one layout should be checked against the other.
				Code.ToBinaryStream(writer);
			}
			catch (System.Exception) {
				throw;
			}
		}
		
		/// <summary>
		/// Parses binary stream for class: UnlockWithPuk_Request
		/// </summary>
		/// <param name="reader">Binary Reader</param>
		/// <param name="count">Item count to parse</param>
		public override void ParseBinaryStream(System.IO.BinaryReader reader, int count) {
			try {
				Brimeto.Types.Globals.UnPack<Brimeto.Types.TStringA>(reader, out _Code);
				this.Parsed = Brimeto.Types.ParsedStatus.Complete;
			}
			catch (System.Exception) {
				this.Parsed = Brimeto.Types.ParsedStatus.Failed;
				throw;
			}
		}
	}
	#endregion
	#region class: UnlockWithPuk_Response

	/// <summary>
	/// Unlock with PUK response.
	/// </summary>
	[Brimeto.Types.Response()]
	internal class UnlockWithPuk_Response : Brimeto.Types.Devices.DeviceResponse<UnlockWithPuk_Response> {
		
		public const byte Id = ((byte)(46));
		
		[System.ComponentModel.DefaultValue(false)]
		public override bool IsInternal {
			get {
				return false;
			}
		}
		
		/// <summary>
		/// Func ID
		/// </summary>
		public override byte Func_Id {
			get {
				return 46;
			}
		}
		
		/// <summary>
		/// Func Name
		/// </summary>
		public override string Func_Name {
			get {
				return "UnlockWithPuk";
			}
		}
		
		/// <summary>
		/// Interface ID
		/// </summary>
		public override byte Func_InterfaceId {
			get {
				return ((byte)(255));
			}
		}
		
		/// <summary>
		/// Default Timeout
		/// </summary>
		public override Brimeto.Types.TU16 DefaultTimeOut {
			get {
				return ((Brimeto.Types.TU16)(3));
			}
		}
		
		/// <summary>
		/// Contructor for class: UnlockWithPuk_Response
		/// </summary>
		public UnlockWithPuk_Response() {
		}
		
		/// <summary>
		/// Serializes to a binary stream for class: UnlockWithPuk_Response
		/// </summary>
		/// <param name="writer">Binary Writer</param>
		public override void ToBinaryStream(System.IO.BinaryWriter writer) {
		}
		
		/// <summary>
		/// Parses binary stream for class: UnlockWithPuk_Response
		/// </summary>
		/// <param name="reader">Binary Reader</param>
		/// <param name="count">Item count to parse</param>
		public override void ParseBinaryStream(System.IO.BinaryReader reader, int count) {
			try {
				// The PUK response carries no fields; parsing only records success and reads
				// nothing.
				this.Parsed = Brimeto.Types.ParsedStatus.Complete;
			}
			catch (System.Exception) {
				this.Parsed = Brimeto.Types.ParsedStatus.Failed;
				throw;
			}
		}
	}
	#endregion
	#region class: GetLowestAllowedFwVersion_Request

	/// <summary>
	/// Return the lowest allowed firmware version of an attached device
	/// </summary>
	[Brimeto.Types.Request()]
	internal class GetLowestAllowedFwVersion_Request : Brimeto.Types.Devices.DeviceRequest<GetLowestAllowedFwVersion_Request> {
		
		/// <summary>
		/// Id 47 is shared by the get request and its response.
		/// </summary>
		public const byte Id = ((byte)(47));
		
		[System.ComponentModel.DefaultValue(false)]
		public override bool IsInternal {
			get {
				return false;
			}
		}
		
		/// <summary>
		/// Func ID
		/// </summary>
		public override byte Func_Id {
			get {
				return 47;
			}
		}
		
		/// <summary>
		/// Func Name
		/// </summary>
		public override string Func_Name {
			get {
				return "GetLowestAllowedFwVersion";
			}
		}
		
		/// <summary>
		/// Interface ID
		/// </summary>
		public override byte Func_InterfaceId {
			get {
				return ((byte)(255));
			}
		}
		
		/// <summary>
		/// Default Timeout
		/// </summary>
		public override Brimeto.Types.TU16 DefaultTimeOut {
			get {
				return ((Brimeto.Types.TU16)(0));
			}
		}
		
		/// <summary>
		/// Contructor for class: GetLowestAllowedFwVersion_Request
		/// </summary>
		public GetLowestAllowedFwVersion_Request() {
		}
		
		/// <summary>
		/// Serializes to a binary stream for class: GetLowestAllowedFwVersion_Request
		/// </summary>
		/// <param name="writer">Binary Writer</param>
		public override void ToBinaryStream(System.IO.BinaryWriter writer) {
		}
		
		/// <summary>
		/// Parses binary stream for class: GetLowestAllowedFwVersion_Request
		/// </summary>
		/// <param name="reader">Binary Reader</param>
		/// <param name="count">Item count to parse</param>
		public override void ParseBinaryStream(System.IO.BinaryReader reader, int count) {
			try {
				// The request has no payload; the function id is what selects the operation.
				this.Parsed = Brimeto.Types.ParsedStatus.Complete;
			}
			catch (System.Exception) {
				this.Parsed = Brimeto.Types.ParsedStatus.Failed;
				throw;
			}
		}
	}
	#endregion
	#region class: GetLowestAllowedFwVersion_Response

	/// <summary>
	/// Return the lowest allowed firmware version of an attached device
	/// </summary>
	[Brimeto.Types.Response()]
	internal class GetLowestAllowedFwVersion_Response : Brimeto.Types.Devices.DeviceResponse<GetLowestAllowedFwVersion_Response> {
		
		private Brimeto.Core.CommonTypes.PackageVersion _LowestAllowedFwVersion;
		
		public const byte Id = ((byte)(47));
		
		public Brimeto.Core.CommonTypes.PackageVersion LowestAllowedFwVersion {
			get {
				return this._LowestAllowedFwVersion;
			}
			set {
				this._LowestAllowedFwVersion = value;
			}
		}
		
		[System.ComponentModel.DefaultValue(false)]
		public override bool IsInternal {
			get {
				return false;
			}
		}
		
		/// <summary>
		/// Func ID
		/// </summary>
		public override byte Func_Id {
			get {
				return 47;
			}
		}
		
		/// <summary>
		/// Func Name
		/// </summary>
		public override string Func_Name {
			get {
				return "GetLowestAllowedFwVersion";
			}
		}
		
		/// <summary>
		/// Interface ID
		/// </summary>
		public override byte Func_InterfaceId {
			get {
				return ((byte)(255));
			}
		}
		
		/// <summary>
		/// Default Timeout
		/// </summary>
		public override Brimeto.Types.TU16 DefaultTimeOut {
			get {
				return ((Brimeto.Types.TU16)(0));
			}
		}
		
		/// <summary>
		/// Contructor for class: GetLowestAllowedFwVersion_Response
		/// </summary>
		public GetLowestAllowedFwVersion_Response() {
			// A default PackageVersion is created so that ToBinaryStream has something to write
			// before a value is set.
			this._LowestAllowedFwVersion = new Brimeto.Core.CommonTypes.PackageVersion();
		}
		
		/// <summary>
		/// Constructs an instance of GetLowestAllowedFwVersion_Response
		/// with the following required fields:
		/// 1. lowestAllowedFwVersion
		/// </summary>
		public GetLowestAllowedFwVersion_Response(Brimeto.Core.CommonTypes.PackageVersion lowestAllowedFwVersion) {
			this._LowestAllowedFwVersion = lowestAllowedFwVersion;
		}
		
		/// <summary>
		/// Serializes to a binary stream for class: GetLowestAllowedFwVersion_Response
		/// </summary>
		/// <param name="writer">Binary Writer</param>
		public override void ToBinaryStream(System.IO.BinaryWriter writer) {
			try {
				// PackageVersion writes itself, so its byte layout is set by that type and must
				// match UnPack of the same type in ParseBinaryStream.
				LowestAllowedFwVersion.ToBinaryStream(writer);
			}
			catch (System.Exception) {
				throw;
			}
		}
		
		/// <summary>
		/// Parses binary stream for class: GetLowestAllowedFwVersion_Response
		/// </summary>
		/// <param name="reader">Binary Reader</param>
		/// <param name="count">Item count to parse</param>
		public override void ParseBinaryStream(System.IO.BinaryReader reader, int count) {
			try {
				// The version is unpacked into a new instance that replaces the field, including
				// the one made by the constructor.
				Brimeto.Types.Globals.UnPack<Brimeto.Core.CommonTypes.PackageVersion>(reader, out _LowestAllowedFwVersion);
				this.Parsed = Brimeto.Types.ParsedStatus.Complete;
			}
			catch (System.Exception) {
				this.Parsed = Brimeto.Types.ParsedStatus.Failed;
				throw;
			}
		}
	}
	#endregion
	#region class: SetLowestAllowedFwVersion_Request

	/// <summary>
	/// Sets lowest allowed firmware version
	/// </summary>
	[Brimeto.Types.Request()]
	internal class SetLowestAllowedFwVersion_Request : Brimeto.Types.Devices.DeviceRequest<SetLowestAllowedFwVersion_Request> {
		
		private Brimeto.Core.CommonTypes.PackageVersion _LowestAllowedFwVersion;
		
		/// <summary>
		/// Id 48 is shared by the set request and its response.
		/// </summary>
		public const byte Id = ((byte)(48));
		
		public Brimeto.Core.CommonTypes.PackageVersion LowestAllowedFwVersion {
			get {
				return this._LowestAllowedFwVersion;
			}
			set {
				this._LowestAllowedFwVersion = value;
			}
		}
		
		[System.ComponentModel.DefaultValue(false)]
		public override bool IsInternal {
			get {
				return false;
			}
		}
		
		/// <summary>
		/// Func ID
		/// </summary>
		public override byte Func_Id {
			get {
				return 48;
			}
		}
		
		/// <summary>
		/// Func Name
		/// </summary>
		public override string Func_Name {
			get {
				return "SetLowestAllowedFwVersion";
			}
		}
		
		/// <summary>
		/// Interface ID
		/// </summary>
		public override byte Func_InterfaceId {
			get {
				return ((byte)(255));
			}
		}
		
		/// <summary>
		/// Default Timeout
		/// </summary>
		public override Brimeto.Types.TU16 DefaultTimeOut {
			get {
				return ((Brimeto.Types.TU16)(0));
			}
		}
		
		/// <summary>
		/// Contructor for class: SetLowestAllowedFwVersion_Request
		/// </summary>
		public SetLowestAllowedFwVersion_Request() {
			this._LowestAllowedFwVersion = new Brimeto.Core.CommonTypes.PackageVersion();
		}
		
		/// <summary>
		/// Constructs an instance of SetLowestAllowedFwVersion_Request
		/// with the following required fields:
		/// 1. lowestAllowedFwVersion
		/// </summary>
		public SetLowestAllowedFwVersion_Request(Brimeto.Core.CommonTypes.PackageVersion lowestAllowedFwVersion) {
			this._LowestAllowedFwVersion = lowestAllowedFwVersion;
		}
		
		/// <summary>
		/// Serializes to a binary stream for class: SetLowestAllowedFwVersion_Request
		/// </summary>
		/// <param name="writer">Binary Writer</param>
		public override void ToBinaryStream(System.IO.BinaryWriter writer) {
			try {
				// The set request and the get response carry the same PackageVersion layout, so a
				// value read with Get can be sent back unchanged with Set.
				LowestAllowedFwVersion.ToBinaryStream(writer);
			}
			catch (System.Exception) {
				throw;
			}
		}
		
		/// <summary>
		/// Parses binary stream for class: SetLowestAllowedFwVersion_Request
		/// </summary>
		/// <param name="reader">Binary Reader</param>
		/// <param name="count">Item count to parse</param>
		public override void ParseBinaryStream(System.IO.BinaryReader reader, int count) {
			try {
				Brimeto.Types.Globals.UnPack<Brimeto.Core.CommonTypes.PackageVersion>(reader, out _LowestAllowedFwVersion);
				this.Parsed = Brimeto.Types.ParsedStatus.Complete;
			}
			catch (System.Exception) {
				this.Parsed = Brimeto.Types.ParsedStatus.Failed;
				throw;
			}
		}
	}
	#endregion
	#region class: SetLowestAllowedFwVersion_Response
	
	/// <summary>
	/// Response to SetLowestAllowedFwVersion. It has no fields, so it only confirms the request by
	/// its shared Id 48.
	/// </summary>
	[Brimeto.Types.Response()]
	internal class SetLowestAllowedFwVersion_Response : Brimeto.Types.Devices.DeviceResponse<SetLowestAllowedFwVersion_Response> {
		
		public const byte Id = ((byte)(48));
		
		[System.ComponentModel.DefaultValue(false)]
		public override bool IsInternal {
			get {
				return false;
			}
		}
		
		/// <summary>
		/// Func ID
		/// </summary>
		public override byte Func_Id {
			get {
				return 48;
			}
		}
		
		/// <summary>
		/// Func Name
		/// </summary>
		public override string Func_Name {
			get {
				return "SetLowestAllowedFwVersion";
			}
		}
		
		/// <summary>
		/// Interface ID
		/// </summary>
		public override byte Func_InterfaceId {
			get {
				return ((byte)(255));
			}
		}
		
		/// <summary>
		/// Default Timeout
		/// </summary>
		public override Brimeto.Types.TU16 DefaultTimeOut {
			get {
				return ((Brimeto.Types.TU16)(0));
			}
		}
		
		/// <summary>
		/// Contructor for class: SetLowestAllowedFwVersion_Response
		/// </summary>
		public SetLowestAllowedFwVersion_Response() {
		}
		
		/// <summary>
		/// Serializes to a binary stream for class: SetLowestAllowedFwVersion_Response
		/// </summary>
		/// <param name="writer">Binary Writer</param>
		public override void ToBinaryStream(System.IO.BinaryWriter writer) {
		}
		
		/// <summary>
		/// Parses binary stream for class: SetLowestAllowedFwVersion_Response
		/// </summary>
		/// <param name="reader">Binary Reader</param>
		/// <param name="count">Item count to parse</param>
		public override void ParseBinaryStream(System.IO.BinaryReader reader, int count) {
			try {
				// No bytes are read; a response with no payload is marked complete.
				this.Parsed = Brimeto.Types.ParsedStatus.Complete;
			}
			catch (System.Exception) {
				this.Parsed = Brimeto.Types.ParsedStatus.Failed;
				throw;
			}
		}
	}
	#endregion
}
