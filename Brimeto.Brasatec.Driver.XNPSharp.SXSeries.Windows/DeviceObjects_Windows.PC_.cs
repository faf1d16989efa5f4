using System;
using System.ComponentModel;
using System.IO;

using Brimeto.Types;
using Brimeto.Types.Devices;

#pragma warning disable 1574, 1584, 1591

namespace DeviceMessages
{
				using Brimeto.Types;
	
	/// <summary>
	/// Identity payload carrying a function id, process id and process name, identified by type id
	/// 5001.
	/// </summary>
	[DataAttribute]
    internal class ProcessInfoValue : Brimeto.Types.Devices.DeviceValueType
	{
		private TU8 m_Function_Id;
		private TU32 m_Process_Id;
		private TStringA m_Process_Name;

		/// <summary>Message Id defined in the IDL.</summary>
		public const ushort ProcessInfoTypeId = 5001;
		
		/// <summary>Constructor, needed by serialzer/deserializer</summary>
		public ProcessInfoValue()
		{
			// Each field starts as a default-constructed value so that Equals and ToBinaryStream
			// can call into it before any parse.
			m_Function_Id = new TU8();
			m_Process_Id = new TU32();
			m_Process_Name = new TStringA();
		}

		/// <summary>Constructor that sets all fields.</summary>
		public ProcessInfoValue(TU8 functionId, TU32 processId, TStringA processName)
		{
			m_Function_Id = functionId;
			m_Process_Id = processId;
			m_Process_Name = processName;
		}

		public TU8 FunctionId
		{
			get { return m_Function_Id; }
			set { m_Function_Id = value; }
		}
		public TU32 ProcessId
		{
			get { return m_Process_Id; }
			set { m_Process_Id = value; }
		}
		public TStringA ProcessName
		{
			get { return m_Process_Name; }
			set { m_Process_Name = value; }
		}

		/// <summary>Gets unique identifier descibing what's stored within this message.</summary>
		public override ushort Type_Id
		{
			get { return ProcessInfoTypeId; }
		}

		/// <summary>Gets hashcode for the object.</summary>
		public override int GetHashCode()
		{
			// Every instance returns the same hash code, so any two objects that Equals treats as
			// equal always share a hash. This holds even though the setters can change the fields
			// after the object is stored in a hashed collection.
			int hash = 0;
			return hash;
		}

		/// <summary>Compares this 'object' with another.</summary>
		public override bool Equals(object obj)
		{
			if (obj == null) return false;
			// An object of any other runtime type, including a subclass, is compared by the base
			// class rule instead of field by field.
			if (obj.GetType() != typeof(ProcessInfoValue)) return base.Equals(obj);
			
			ProcessInfoValue other = (ProcessInfoValue)obj;
			
			// Equality needs all three fields to match. Each comparison calls Equals on this
			// instance's field, so every field must be non-null here.
			if (!this.m_Function_Id.Equals(other.m_Function_Id)) return false;
			if (!this.m_Process_Id.Equals(other.m_Process_Id)) return false;
			if (!this.m_Process_Name.Equals(other.m_Process_Name)) return false;

			return true;
		}
		
		/// <summary>Compares two objects for equality.</summary>
		public static bool operator==(ProcessInfoValue a, ProcessInfoValue b)
		{
			// If either side is null, the result is true only when both are null. This check casts
			// to object so it does not call back into this operator.
			if ((object)a == null || (object)b == null)
				return (object)a == (object)b;

			return a.Equals(b);
		}

		/// <summary>Compares two objects for inequality.</summary>
		public static bool operator!=(ProcessInfoValue a, ProcessInfoValue b)
		{
			return !(a == b);
		}

		/// <summary>Binary serializer for this type.</summary>
		public override void ToBinaryStream(System.IO.BinaryWriter writer)
		{
			try
			{
				// The write order here defines the wire layout and must match the read order in
				// ParseBinaryStream.
				m_Function_Id.ToBinaryStream(writer);
				m_Process_Id.ToBinaryStream(writer);
				m_Process_Name.ToBinaryStream(writer);
			}
			catch (Exception)
			{
				// The exception is rethrown unchanged, and no state is altered on a write failure.
				throw;
			}
		}

		/// <summary>Binary deserializer for this type.</summary>
		public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
		{
			try
			{
				// Fields are read back in the same order ToBinaryStream writes them: function id,
				// process id, then name. Reordering either side breaks the layout exchanged with
				// the device.
				reader.UnPack(out m_Function_Id);
				reader.UnPack(out m_Process_Id);
				reader.UnPack(out m_Process_Name);
				// Parsed is marked Passed only after all three fields unpack, so a partial read
				// never reports success.
				Parsed = ParsedStatus.Complete;
			}
			catch (Exception)
			{
				// A failure is recorded in Parsed before rethrowing, so callers that catch the
				// exception can still see that parsing failed.
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}
}

namespace DeviceMessages
{
				using Brimeto.Types;
	
	/// <summary>V4 ID 12803</summary>
	[DataAttribute]
    internal class DeviceIdentityValue : Brimeto.Types.Devices.DeviceValueType
	{
		/// <summary>DeviceInfo[string]</summary>
		private TStringA m_Device_Info;
		private TU32 m_ID_Code;
		private TU32 m_UserCode;

		/// <summary>Message Id defined in the IDL.</summary>
		public const ushort DeviceIdentityTypeId = 12803;
		
		/// <summary>Constructor, needed by serialzer/deserializer</summary>
		public DeviceIdentityValue()
		{
			// The parameterless constructor starts with "None" and zero codes, not empty values,
			// so a freshly built instance compares unequal to one built from empty fields.
			m_Device_Info = new TStringA("None");
			m_ID_Code = new TU32(0);
			m_UserCode = new TU32(0);
		}

		/// <summary>Constructor that sets all fields.</summary>
		public DeviceIdentityValue(TStringA deviceInfo, TU32 idCode, TU32 userCode)
		{
			m_Device_Info = deviceInfo;
			m_ID_Code = idCode;
			m_UserCode = userCode;
		}

		/// <summary>DeviceInfo[string]</summary>
		public TStringA DeviceInfo
		{
			get { return m_Device_Info; }
			set { m_Device_Info = value; }
		}
		
		public TU32 IdCode
		{
			get { return m_ID_Code; }
			set { m_ID_Code = value; }
		}
		
		public TU32 UserCode
		{
			get { return m_UserCode; }
			set { m_UserCode = value; }
		}

		/// <summary>Gets unique identifier descibing what's stored within this message.</summary>
		public override ushort Type_Id
		{
			get { return DeviceIdentityTypeId; }
		}

		/// <summary>Gets hashcode for the object.</summary>
		public override int GetHashCode()
		{
			// The constant hash keeps the hash consistent with the field-by-field Equals.
			int hash = 0;
			return hash;
		}

		/// <summary>Compares this 'object' with another.</summary>
		public override bool Equals(object obj)
		{
			if (obj == null) return false;
			// Objects of any other runtime type are compared by the base class rule.
			if (obj.GetType() != typeof(DeviceIdentityValue)) return base.Equals(obj);
			
			DeviceIdentityValue other = (DeviceIdentityValue)obj;
			
			// Device info, id code and user code must all match. The fields of this instance must
			// be non-null.
			if (!this.m_Device_Info.Equals(other.m_Device_Info)) return false;
			if (!this.m_ID_Code.Equals(other.m_ID_Code)) return false;
			if (!this.m_UserCode.Equals(other.m_UserCode)) return false;

			return true;
		}
		
		/// <summary>Compares two objects for equality.</summary>
		public static bool operator==(DeviceIdentityValue a, DeviceIdentityValue b)
		{
			// Null on either side yields true only when both are null.
			if ((object)a == null || (object)b == null)
				return (object)a == (object)b;

			return a.Equals(b);
		}

		/// <summary>Compares two objects for inequality.</summary>
		public static bool operator!=(DeviceIdentityValue a, DeviceIdentityValue b)
		{
			return !(a == b);
		}
	}
}

namespace DeviceMessages
{
				using Brimeto.Types;
	
	/// <summary>Indicates if the upgrade is successful</summary>
	[Obsolete]
    [DeviceEventAttribute]
    internal class UpgradeFirmwareFinishedEvent : Brimeto.Types.Devices.DeviceEventFromServer<UpgradeFirmwareFinishedEvent>
	{
		private TBool m_UpgradeSuccessful;
		/// <summary> Message Id defined in the IDL. </summary>
		public const byte UpgradeFirmwareFinishedId = 33;
		
		/// <summary> Constructor, needed by serialzer/deserializer </summary>
		public UpgradeFirmwareFinishedEvent()
		{
			// The flag starts as a default TBool so an unparsed event can still be serialized.
			m_UpgradeSuccessful = new TBool();
		}
		/// <summary> Constructor that sets all fields. </summary>
		public UpgradeFirmwareFinishedEvent(TBool upgradeSuccessful)
		{
			m_UpgradeSuccessful = upgradeSuccessful;
		}
		public TBool UpgradeSuccessful
		{
			get { return m_UpgradeSuccessful; }
			set { m_UpgradeSuccessful = value; }
		}

		/// <summary> Gets unique identifier descibing what's stored within this message. </summary>
		public override byte Func_Id
		{
			// 33 must stay distinct from the other Func_Id values under interface 50 (1, 2, 34,
			// 35, 39).
			get { return UpgradeFirmwareFinishedId; }
		}
		/// <summary> Returns true or false indicating if this api interface event is an internal event </summary>
		[System.ComponentModel.DefaultValue(false)]
		public override bool IsInternal
		{
			get { return false; }
		}

		/// <summary> Gets a String representing the name of the event. </summary>
		public override string Func_Name
		{
			get { return "UpgradeFirmwareFinished"; }
		}

		/// <summary> Which interface method belongs to; 0 indicates General.</summary>
		public override byte Func_InterfaceId
		{
			// Every event in this file reports interface 50 with its own Func_Id. The pair of
			// Func_InterfaceId and Func_Id, not Func_Id alone, tells these events apart.
			get{ return 50;}
		}

		/// <summary> Binary serializer for this type.</summary>
		public override void ToBinaryStream(System.IO.BinaryWriter writer)
		{
			try
			{
				m_UpgradeSuccessful.ToBinaryStream(writer);
			}
			catch (Exception)
			{
				throw;
			}
		}

		/// <summary> Binary deserializer for this type.</summary>
		public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
		{
			try
			{
				// The single flag is the whole payload. Parsed becomes Passed only once it has
				// been read.
				reader.UnPack(out m_UpgradeSuccessful);
				Parsed = ParsedStatus.Complete;
			}
			catch (Exception)
			{
				// The failure is recorded before the exception is passed on to the caller.
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}
}

namespace DeviceMessages
{
				using Brimeto.Types;
	
	///JTAG run finished
	[DeviceEventAttribute]
    internal class RunJtagFinishedEvent : Brimeto.Types.Devices.DeviceEventFromServer<RunJtagFinishedEvent>
	{
		private TBool m_RetCode;
		private TU32 m_FwImageVerison;
		private TStringA m_FwImageInfo;
		/// <summary> Message Id defined in the IDL. </summary>
		public const byte RunJtagFinishedId = 34;
		
		/// <summary> Constructor, needed by serialzer/deserializer </summary>
		public RunJtagFinishedEvent()
		{
			m_RetCode = new TBool();
			m_FwImageVerison = new TU32(0);
			// The string defaults to an empty TStringA, while the version defaults to an explicit
			// zero.
			m_FwImageInfo = new TStringA();
		}
		/// <summary> Constructor that sets all fields. </summary>
		public RunJtagFinishedEvent(TBool fileTransferSuccessful, TU32 firmwareVersion, TStringA firmwareInfo)
		{
			// The constructor parameter fileTransferSuccessful is stored in m_RetCode, which is
			// the flag exposed as FileTransferSuccessful.
			m_RetCode = fileTransferSuccessful;
			m_FwImageVerison = firmwareVersion;
			m_FwImageInfo = firmwareInfo;
		}
		public TBool FileTransferSuccessful
		{
			get { return m_RetCode; }
			set { m_RetCode = value; }
		}
		public TU32 FirmwareVersion
		{
			get { return m_FwImageVerison; }
			set { m_FwImageVerison = value; }
		}
		public TStringA FirmwareInfo
		{
			get { return m_FwImageInfo; }
			set { m_FwImageInfo = value; }
		}

		/// <summary> Gets unique identifier descibing what's stored within this message. </summary>
		public override byte Func_Id
		{
			get { return RunJtagFinishedId; }
		}
		/// <summary> Returns true or false indicating if this api interface event is an internal event </summary>
		[System.ComponentModel.DefaultValue(false)]
		public override bool IsInternal
		{
			get { return false; }
		}

		/// <summary> Gets a String representing the name of the event. </summary>
		public override string Func_Name
		{
			get { return "RunJtagFinished"; }
		}

		/// <summary> Which interface method belongs to; 0 indicates General.</summary>
		public override byte Func_InterfaceId
		{
			get{ return 50;}
		}

		/// <summary> Binary deserializer for this type.</summary>
		public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
		{
			try
			{
				// Read order is the return flag, then the firmware version, then the info string.
				// It must match the sender's layout.
				reader.UnPack(out m_RetCode);
				reader.UnPack(out m_FwImageVerison);
				reader.UnPack(out m_FwImageInfo);
				// Passed is set only after the last field is read.
				Parsed = ParsedStatus.Complete;
			}
			catch (Exception)
			{
				// The failure is recorded before rethrowing.
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}
}

namespace DeviceMessages
{
				using Brimeto.Types;
	
	///Running Jtag Status
	[DeviceEventAttribute]
    internal class RunJtagStatusEvent : Brimeto.Types.Devices.DeviceEventFromServer<RunJtagStatusEvent>
	{
		private TBool m_FlgErase;
		private TU8 m_Percent;
		/// <summary> Message Id defined in the IDL. </summary>
		public const byte RunJtagStatusId = 35;
		
		/// <summary> Constructor, needed by serialzer/deserializer </summary>
		public RunJtagStatusEvent()
		{
			m_FlgErase = new TBool();
			// Percent is a single unsigned byte, so 0 to 255 can be carried. Nothing here limits
			// it to 100.
			m_Percent = new TU8(0);
		}
		/// <summary> Constructor that sets all fields. </summary>
		public RunJtagStatusEvent(TBool flgErase, TU8 percent)
		{
			m_FlgErase = flgErase;
			m_Percent = percent;
		}
		public TBool Erase
		{
			get { return m_FlgErase; }
			set { m_FlgErase = value; }
		}
		public TU8 Percent
		{
			get { return m_Percent; }
			set { m_Percent = value; }
		}

		/// <summary> Gets unique identifier descibing what's stored within this message. </summary>
		public override byte Func_Id
		{
			get { return RunJtagStatusId; }
		}
		/// <summary> Returns true or false indicating if this api interface event is an internal event </summary>
		[System.ComponentModel.DefaultValue(false)]
		public override bool IsInternal
		{
			get { return false; }
		}

		/// <summary> Gets a String representing the name of the event. </summary>
		public override string Func_Name
		{
			// This name carries an "Ev" prefix, unlike the other events here. Lookups by name must
			// use the exact string.
			get { return "EvRunJtagStatus"; }
		}

		/// <summary> Which interface method belongs to; 0 indicates General.</summary>
		public override byte Func_InterfaceId
		{
			get{ return 50;}
		}

		/// <summary> Binary serializer for this type.</summary>
		public override void ToBinaryStream(System.IO.BinaryWriter writer)
		{
			try
			{
				// Write order is the erase flag, then the percentage. A reader must consume them
				// in the same order.
				m_FlgErase.ToBinaryStream(writer);
				m_Percent.ToBinaryStream(writer);
			}
			catch (Exception)
			{
				// The exception is rethrown unchanged.
				throw;
			}
		}
	}
}

namespace DeviceMessages
{
				using Brimeto.Types;
	
	///To report upgrade firmware completed
	[DeviceEventAttribute]
    internal class FwUpdateFinishedEvent : Brimeto.Types.Devices.DeviceEventFromServer<FwUpdateFinishedEvent>
	{
		private TBool m_Successful;
		private TStringA m_debugMessage;
		/// <summary> Message Id defined in the IDL. </summary>
		public const byte FwUpdateFinishedId = 1;
		
		/// <summary> Constructor, needed by serialzer/deserializer </summary>
		public FwUpdateFinishedEvent()
		{
			m_Successful = new TBool();
			m_debugMessage = new TStringA();
		}
		/// <summary> Constructor that sets all fields. </summary>
		public FwUpdateFinishedEvent(TBool successful, TStringA debugMessage)
		{
			m_Successful = successful;
			m_debugMessage = debugMessage;
		}
		public TBool Successful
		{
			get { return m_Successful; }
			set { m_Successful = value; }
		}
		public TStringA DebugMessage
		{
			get { return m_debugMessage; }
			set { m_debugMessage = value; }
		}

		/// <summary> Gets unique identifier descibing what's stored within this message. </summary>
		public override byte Func_Id
		{
			get { return FwUpdateFinishedId; }
		}
		/// <summary> Returns true or false indicating if this api interface event is an internal event </summary>
		[System.ComponentModel.DefaultValue(false)]
		public override bool IsInternal
		{
			get { return false; }
		}

		/// <summary> Gets a String representing the name of the event. </summary>
		public override string Func_Name
		{
			get { return "FwUpdateFinished"; }
		}

		/// <summary> Which interface method belongs to; 0 indicates General.</summary>
		public override byte Func_InterfaceId
		{
			get{ return 50;} //for SX device
		}

		/// <summary> Binary serializer for this type.</summary>
		public override void ToBinaryStream(System.IO.BinaryWriter writer)
		{
			try
			{
				// The success flag is written before the debug text. A reader must consume them in
				// that order.
				m_Successful.ToBinaryStream(writer);
				m_debugMessage.ToBinaryStream(writer);
			}
			catch (Exception)
			{
				// The exception is rethrown unchanged.
				throw;
			}
		}
	}
}

namespace DeviceMessages
{
				using Brimeto.Types;
	
	///Upgrade firmware status
	[DeviceEventAttribute]
    internal class FwUpdateStatusEvent : Brimeto.Types.Devices.DeviceEventFromServer<FwUpdateStatusEvent>
	{
		/// <summary>
		/// The stage fields are 32-bit values and the in-stage percentage is a single byte. For
		/// example, stage 2 of 4 at 50 percent is sent as 2, 4, 50.
		/// </summary>
		private TU32 m_CurrentStage;
		private TU32 m_NumerOfStages;
		private TU8 m_percentInStage;
		/// <summary> Message Id defined in the IDL. </summary>
		public const byte FwUpdateStatusId = 2;
		
		/// <summary> Constructor, needed by serialzer/deserializer </summary>
		public FwUpdateStatusEvent()
		{
			m_CurrentStage = new TU32();
			m_NumerOfStages = new TU32();
			m_percentInStage = new TU8();
		}
		/// <summary> Constructor that sets all fields. </summary>
		public FwUpdateStatusEvent(TU32 currentStage, TU32 numerOfStages, TU8 percentInStage)
		{
			m_CurrentStage = currentStage;
			m_NumerOfStages = numerOfStages;
			m_percentInStage = percentInStage;
		}
		public TU32 CurrentStage
		{
			get { return m_CurrentStage; }
			set { m_CurrentStage = value; }
		}
		public TU32 NumberOfStages
		{
			get { return m_NumerOfStages; }
			set { m_NumerOfStages = value; }
		}
		public TU8 PercentInStage
		{
			get { return m_percentInStage; }
			set { m_percentInStage = value; }
		}

		/// <summary> Gets unique identifier descibing what's stored within this message. </summary>
		public override byte Func_Id
		{
			// Id 2 identifies the first status layout. The V2 layout with a state name uses id 39,
			// so the two stay separate on the same interface.
			get { return FwUpdateStatusId; }
		}
		/// <summary> Returns true or false indicating if this api interface event is an internal event </summary>
		[System.ComponentModel.DefaultValue(false)]
		public override bool IsInternal
		{
			get { return false; }
		}

		/// <summary> Gets a String representing the name of the event. </summary>
		public override string Func_Name
		{
			get { return "FwUpdateStatus"; }
		}

		/// <summary> Which interface method belongs to; 0 indicates General.</summary>
		public override byte Func_InterfaceId
		{
			get{ return 50;} //for SX device
		}
	}
}

namespace DeviceMessages
{
				using Brimeto.Types;
	
	///Upgrade firmware status v2
	[DeviceEventAttribute]
    internal class FwUpdateStatusV2Event : Brimeto.Types.Devices.DeviceEventFromServer<FwUpdateStatusV2Event>
	{
		private TU32 m_CurrentStage;
		private TU32 m_NumerOfStages;
		private TU8 m_percentInStage;
		private TStringA m_currentStateName;
		/// <summary> Message Id defined in the IDL. </summary>
		public const byte FwUpdateStatusV2Id = 39;
		
		/// <summary> Constructor, needed by serialzer/deserializer </summary>
		public FwUpdateStatusV2Event()
		{
			m_CurrentStage = new TU32();
			m_NumerOfStages = new TU32();
			m_percentInStage = new TU8();
			// Every field starts from a default-constructed value, so a status built by the
			// serializer has the same shape before parsing as after.
			m_currentStateName = new TStringA();
		}
		/// <summary> Constructor that sets all fields. </summary>
		public FwUpdateStatusV2Event(TU32 currentStage, TU32 numberOfStage, TU8 percentInStage, TStringA currentStateName)
		{
			m_CurrentStage = currentStage;
			m_NumerOfStages = numberOfStage;
			m_percentInStage = percentInStage;
			m_currentStateName = currentStateName;
		}
		public TU32 CurrentStage
		{
			get { return m_CurrentStage; }
			set { m_CurrentStage = value; }
		}
		public TU32 NumberOfStages
		{
			get { return m_NumerOfStages; }
			set { m_NumerOfStages = value; }
		}
		public TU8 PercentInStage
		{
			get { return m_percentInStage; }
			set { m_percentInStage = value; }
		}
		public TStringA CurrentStateName
		{
			get { return m_currentStateName; }
			set { m_currentStateName = value; }
		}

		/// <summary> Gets unique identifier descibing what's stored within this message. </summary>
		public override byte Func_Id
		{
			get { return FwUpdateStatusV2Id; }
		}
		/// <summary> Returns true or false indicating if this api interface event is an internal event </summary>
		[System.ComponentModel.DefaultValue(false)]
		public override bool IsInternal
		{
			get { return false; }
		}

		/// <summary> Gets a String representing the name of the event. </summary>
		public override string Func_Name
		{
			get { return "FwUpdateStatusV2"; }
		}

		/// <summary> Which interface method belongs to; 0 indicates General.</summary>
		public override byte Func_InterfaceId
		{
			get{ return 50;} //for SX device
		}

		/// <summary> Binary serializer for this type.</summary>
		public override void ToBinaryStream(System.IO.BinaryWriter writer)
		{
			try
			{
				// The three fields shared with the id 2 event come first and in the same order,
				// and the state name is appended last.
				m_CurrentStage.ToBinaryStream(writer);
				m_NumerOfStages.ToBinaryStream(writer);
				m_percentInStage.ToBinaryStream(writer);
				// The state name is the final field, so anything read after it belongs to the next
				// data.
				m_currentStateName.ToBinaryStream(writer);
			}
			catch (Exception)
			{
				// The exception is rethrown unchanged.
				throw;
			}
		}
	}
}
