/*
 * Defines wire messages and value types for wireless networking on one device interface: two value
 * types (a network description and a default key), one server event, and three request/response
 * pairs. Each type writes its fields to a BinaryWriter in a fixed order, and ParseBinaryStream
 * reads them back in that same order. A parse sets Parsed to Complete on success, or to Failed
 * before rethrowing. The scan response nests WirelessNetworkId values inside an array. Every
 * message reports interface id 253, and each request shares its Id, Func_Name and DefaultTimeOut
 * with its response.
 */
using System;
using System.ComponentModel;
using System.IO;

using Brimeto.Types;
using Brimeto.Types.Devices;
using Brimeto.Core.FileTransfer;
namespace Brimeto.Core.WirelessNetworking
{
	[Data]
	/// <summary>
	/// WirelessNetworkId.
	/// </summary>
	internal class WirelessNetworkId : DeviceValueType
	{
		 /// <summary>
		 /// The four fields below are the whole serialized state, written and read in declaration
		 /// order; a field added here must be added to ToBinaryStream, ParseBinaryStream and Equals
		 /// together.
		 /// </summary>
		 TStringW ssid;
		 TU32 signalStrength;
		 AuthenticationMode authentication;
		 EncryptionType encryption;
		/// <summary>
		/// Type_Id returns this constant.
		/// </summary>
		public const ushort TypeId = 64769;

		/// <summary>
		/// Starts with empty wrapper objects for ssid and signal strength and Invalid enum values,
		/// so a new instance serializes without null fields before any setter runs.
		/// </summary>
		public WirelessNetworkId()
		{
			ssid = new TStringW();
			signalStrength = new TU32();
			authentication = AuthenticationMode.Invalid;
			encryption = EncryptionType.Invalid;
		}

		/// <summary>
		/// Stores the given wrappers as they are, with no null check; a null argument only fails
		/// later, when ToBinaryStream or Equals dereferences it.
		/// </summary>
		public WirelessNetworkId(TStringW ssid, TU32 signalStrength, AuthenticationMode authentication, EncryptionType encryption)
		{
			this.ssid = ssid;
			this.signalStrength = signalStrength;
			this.authentication = authentication;
			this.encryption = encryption;
		}

		public TStringW Ssid
		{
			get
			{
				return ssid;
			}
			set
			{
				ssid = value;
			}
		}

		public TU32 SignalStrength
		{
			get
			{
				return signalStrength;
			}
			set
			{
				signalStrength = value;
			}
		}

		public AuthenticationMode Authentication
		{
			get
			{
				return authentication;
			}
			set
			{
				authentication = value;
			}
		}

		public EncryptionType Encryption
		{
			get
			{
				return encryption;
			}
			set
			{
				encryption = value;
			}
		}

		public override ushort Type_Id
		{
			get
			{
				return TypeId;
			}
		}

		/// <summary>
		/// Returns a constant, so every instance hashes alike whatever its fields hold; this stays
		/// consistent with Equals, which compares all four fields.
		/// </summary>
		public override int GetHashCode()
		{
			return 0;
		}

		/// <summary>
		/// Compares field by field and stops at the first difference. Signal strength is part of
		/// the comparison, so two scans of the same SSID with readings of, say, 40 and 41 are not
		/// equal.
		/// </summary>
		public override bool Equals(object obj)
		{
			if (null == obj)
			{
				return false;
			}
			// This is an exact type match, so a subclass instance is never compared by field and
			// falls back to base.Equals.
			if (obj.GetType() != typeof(WirelessNetworkId))
			{
				return base.Equals(obj);
			}
			WirelessNetworkId wirelessNetworkId = (WirelessNetworkId)obj;
			if (!ssid.Equals(wirelessNetworkId.ssid))
			{
				return false;
			}
			if (!signalStrength.Equals(wirelessNetworkId.signalStrength))
			{
				return false;
			}
			if (!authentication.Equals(wirelessNetworkId.authentication))
			{
				return false;
			}
			if (!encryption.Equals(wirelessNetworkId.encryption))
			{
				return false;
			}
			return true;
		}

		/// <summary>
		/// The object casts keep this check from calling itself again. Traced: null and null give
		/// true; null and an instance give false; an instance and null reach Equals, which returns
		/// false.
		/// </summary>
		public static bool operator ==(WirelessNetworkId a, WirelessNetworkId b)
		{
			if ((object)a == null)
			{
				return (object)b == null;
			}
			return a.Equals(b);
		}

		public static bool operator !=(WirelessNetworkId a, WirelessNetworkId b)
		{
			return !(a == b);
		}

		/// <summary>
		/// The order here is ssid, signal strength, authentication, encryption. ParseBinaryStream
		/// reads the same sequence, so the two methods must change together or later fields are
		/// decoded from the wrong bytes.
		/// </summary>
		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				ssid.ToBinaryStream(writer);
				signalStrength.ToBinaryStream(writer);
				CalrivoSerializeRoot.WriteEnum<AuthenticationMode>(authentication, writer);
				CalrivoSerializeRoot.WriteEnum<EncryptionType>(encryption, writer);
			}
			catch (Exception)
			{
				throw;
			}
		}

		/// <summary>
		/// count is not consulted; the bytes consumed are set by each field decoder in turn.
		/// </summary>
		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				Globals.UnPack(reader, out ssid);
				Globals.UnPack(reader, out signalStrength);
				authentication = (AuthenticationMode)CalrivoSerializeRoot.ReadEnum<AuthenticationMode>(reader);
				encryption = (EncryptionType)CalrivoSerializeRoot.ReadEnum<EncryptionType>(reader);
				// Complete is set only after all four reads succeed. If a read throws, the fields
				// read before it keep their new values while Parsed becomes Failed.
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
namespace Brimeto.Core.WirelessNetworking
{
	[Data]
	/// <summary>
	/// DefaultWlanKey.
	/// </summary>
	internal class DefaultWlanKey : DeviceValueType
	{
		 /// <summary>
		 /// The only serialized field of this type.
		 /// </summary>
		 TStringA hexNibbleValue;
		public const ushort TypeId = 64770;

		public DefaultWlanKey()
		{
			// A new key carries this literal value rather than an empty string, so a
			// default-constructed instance serializes non-empty content.
			hexNibbleValue = new TStringA("1234567890");
		}

		public DefaultWlanKey(TStringA hexNibbleValue)
		{
			this.hexNibbleValue = hexNibbleValue;
		}

		public TStringA HexNibbleValue
		{
			get
			{
				return hexNibbleValue;
			}
			set
			{
				hexNibbleValue = value;
			}
		}

		/// <summary>
		/// Returns the same number as the TypeId constant, written as a literal, so a change to one
		/// must be copied to the other.
		/// </summary>
		public override ushort Type_Id
		{
			get
			{
				return 64770;
			}
		}

		public override int GetHashCode()
		{
			return 0;
		}

		/// <summary>
		/// Same pattern as WirelessNetworkId.Equals, with a single field; other types, subclasses
		/// included, defer to base.Equals.
		/// </summary>
		public override bool Equals(object obj)
		{
			if (null == obj)
			{
				return false;
			}
			if (obj.GetType() != typeof(DefaultWlanKey))
			{
				return base.Equals(obj);
			}
			DefaultWlanKey defaultWlanKey = (DefaultWlanKey)obj;
			if (!hexNibbleValue.Equals(defaultWlanKey.hexNibbleValue))
			{
				return false;
			}
			return true;
		}

		public static bool operator ==(DefaultWlanKey a, DefaultWlanKey b)
		{
			if ((object)a == null)
			{
				return (object)b == null;
			}
			return a.Equals(b);
		}

		public static bool operator !=(DefaultWlanKey a, DefaultWlanKey b)
		{
			return !(a == b);
		}

		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				hexNibbleValue.ToBinaryStream(writer);
			}
			catch (Exception)
			{
				throw;
			}
		}

		/// <summary>
		/// Reads one string and marks the object Complete, or Failed with the exception rethrown.
		/// </summary>
		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				Globals.UnPack(reader, out hexNibbleValue);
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
namespace Brimeto.Core.WirelessNetworking
{
	[DeviceEvent]
	/// <summary>
	/// WirelessChangesApplied_Event.
	/// </summary>
	internal class WirelessChangesApplied_Event : DeviceEventFromServer<WirelessChangesApplied_Event>
	{
		public const byte Id = 1;

		/// <summary>
		/// Initializes a new instance of the WirelessChangesApplied_Event class.
		/// The event Id is automatically assigned from the registry.
		/// </summary>
		public WirelessChangesApplied_Event()
		{
		}

		/// <summary>
		/// Returns the literal 1, which matches the Id constant.
		/// </summary>
		public override byte Func_Id
		{
			get
			{
				return 1;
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

		public override string Func_Name
		{
			get
			{
				return "WirelessChangesApplied";
			}
		}

		public override byte Func_InterfaceId
		{
			get
			{
				return 253;
			}
		}

		/// <summary>
		/// The event has no payload, so nothing is written, and ParseBinaryStream reads nothing.
		/// </summary>
		public override void ToBinaryStream(BinaryWriter writer)
		{
		}

		/// <summary>
		/// Reads no bytes and marks the event Complete; the try block holds nothing that could
		/// throw.
		/// </summary>
		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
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
namespace Brimeto.Core.WirelessNetworking
{
	[System.Obsolete]
	[Request]
	/// <summary>
	/// WirelessScan_Request.
	/// </summary>
	internal class WirelessScan_Request : DeviceRequest<WirelessScan_Request>
	{
		public const byte Id = 1;

		/// <summary>
		/// Initializes a new instance of the WirelessScan_Request class.
		/// The request Id is automatically assigned from the registry.
		/// </summary>
		public WirelessScan_Request()
		{
		}

		[DefaultValue(false)]
		public override bool IsInternal
		{
			get
			{
				return false;
			}
		}

		/// <summary>
		/// Shares Id 1 with WirelessScan_Response and the event; these types are told apart by
		/// their base classes and Func_Name, not by this number alone.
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
				return "WirelessScan";
			}
		}

		public override byte Func_InterfaceId
		{
			get
			{
				return 253;
			}
		}

		/// <summary>
		/// Matches the response's DefaultTimeOut; the other requests and responses here use 2.
		/// </summary>
		public override TU16 DefaultTimeOut
		{
			get
			{
				return 12;
			}
		}

		/// <summary>
		/// The scan request carries no parameters, so an empty body is its complete encoding.
		/// </summary>
		public override void ToBinaryStream(BinaryWriter writer)
		{
		}

		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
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
namespace Brimeto.Core.WirelessNetworking
{
	[System.Obsolete]
	[Response]
	/// <summary>
	/// WirelessScan_Response.
	/// </summary>
	internal class WirelessScan_Response : DeviceResponse<WirelessScan_Response>
	{
		/// <summary>
		/// Holds the scan results; each element serializes through
		/// WirelessNetworkId.ToBinaryStream.
		/// </summary>
		TArray<WirelessNetworkId> ssids;
		public const byte Id = 1;

		/// <summary>
		/// Initializes a new instance of the WirelessScan_Response class.
		/// The response Id is automatically assigned from the registry.
		/// </summary>
		public WirelessScan_Response()
		{
			// Starts as an empty array, so an unfilled response still serializes.
			ssids = new TArray<WirelessNetworkId>();
		}

		public WirelessScan_Response(TArray<WirelessNetworkId> ssids)
		{
			this.ssids = ssids;
		}

		/// <summary>
		/// The property is typed as a plain array while the field is a TArray, so both the getter
		/// and the setter convert between the two.
		/// </summary>
		public WirelessNetworkId[] Ssids
		{
			get
			{
				return ssids;
			}
			set
			{
				ssids = value;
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
				return Id;
			}
		}

		public override string Func_Name
		{
			get
			{
				return "WirelessScan";
			}
		}

		public override byte Func_InterfaceId
		{
			get
			{
				return 253;
			}
		}

		public override TU16 DefaultTimeOut
		{
			get
			{
				return 12;
			}
		}

		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				ssids.ToBinaryStream(writer);
			}
			catch (Exception)
			{
				throw;
			}
		}

		/// <summary>
		/// The whole array, with each element's four fields, is decoded by a single UnPack call
		/// into the ssids field.
		/// </summary>
		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				Globals.UnPack(reader, out ssids);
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
namespace Brimeto.Core.WirelessNetworking
{
	[System.Obsolete]
	[Request]
	/// <summary>
	/// SetUserCredentials_Request.
	/// </summary>
	internal class SetUserCredentials_Request : DeviceRequest<SetUserCredentials_Request>
	{
		/// <summary>
		/// The two fields go on the wire in the order name, then password.
		/// </summary>
		TStringW name;
		TStringW password;
		public const byte Id = 2;

		/// <summary>
		/// Initializes a new instance of the SetUserCredentials_Request class.
		/// The request Id is automatically assigned from the registry.
		/// </summary>
		public SetUserCredentials_Request()
		{
			// Both strings start empty, so a request built with the parameterless constructor
			// serializes without nulls.
			name = new TStringW();
			password = new TStringW();
		}

		public SetUserCredentials_Request(TStringW name, TStringW password)
		{
			this.name = name;
			this.password = password;
		}

		public TStringW Name
		{
			get
			{
				return name;
			}
			set
			{
				name = value;
			}
		}

		public TStringW Password
		{
			get
			{
				return password;
			}
			set
			{
				password = value;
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
				return Id;
			}
		}

		public override string Func_Name
		{
			get
			{
				return "SetUserCredentials";
			}
		}

		public override byte Func_InterfaceId
		{
			get
			{
				return 253;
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
		/// Writes name before password, and ParseBinaryStream reads them in that same order.
		/// </summary>
		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				name.ToBinaryStream(writer);
				password.ToBinaryStream(writer);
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
				Globals.UnPack(reader, out name);
				Globals.UnPack(reader, out password);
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
namespace Brimeto.Core.WirelessNetworking
{
	[System.Obsolete]
	[Response]
	/// <summary>
	/// SetUserCredentials_Response.
	/// </summary>
	internal class SetUserCredentials_Response : DeviceResponse<SetUserCredentials_Response>
	{
		/// <summary>
		/// Shares Id 2, Func_Name and timeout with SetUserCredentials_Request, so the pair stays
		/// matched.
		/// </summary>
		public const byte Id = 2;

		/// <summary>
		/// Initializes a new instance of the SetUserCredentials_Response class.
		/// The response Id is automatically assigned from the registry.
		/// </summary>
		public SetUserCredentials_Response()
		{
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
				return Id;
			}
		}

		public override string Func_Name
		{
			get
			{
				return "SetUserCredentials";
			}
		}

		public override byte Func_InterfaceId
		{
			get
			{
				return 253;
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
		/// The response carries no payload, so nothing is written.
		/// </summary>
		public override void ToBinaryStream(BinaryWriter writer)
		{
		}

		/// <summary>
		/// Reads no bytes; receiving this response is the whole result.
		/// </summary>
		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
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
namespace Brimeto.Core.WirelessNetworking
{
	[System.Obsolete]
	[Request]
	/// <summary>
	/// InstallCertificate_Request.
	/// </summary>
	internal class InstallCertificate_Request : DeviceRequest<InstallCertificate_Request>
	{
		/// <summary>
		/// The three fields follow the wire order set in ToBinaryStream: flags, source area, file
		/// name.
		/// </summary>
		TU32 flags;
		FileArea sourceArea;
		TStringW filename;
		public const byte Id = 3;

		/// <summary>
		/// Initializes a new instance of the InstallCertificate_Request class.
		/// The request Id is automatically assigned from the registry.
		/// </summary>
		public InstallCertificate_Request()
		{
			// Defaults are zero flags, FileArea.None and an empty name, so every field has a value
			// to write.
			flags = new TU32(0u);
			sourceArea = FileArea.None;
			filename = new TStringW();
		}

		public InstallCertificate_Request(TU32 flags, FileArea sourceArea, TStringW filename)
		{
			this.flags = flags;
			this.sourceArea = sourceArea;
			this.filename = filename;
		}

		public TU32 Flags
		{
			get
			{
				return flags;
			}
			set
			{
				flags = value;
			}
		}

		public FileArea SourceArea
		{
			get
			{
				return sourceArea;
			}
			set
			{
				sourceArea = value;
			}
		}

		public TStringW Filename
		{
			get
			{
				return filename;
			}
			set
			{
				filename = value;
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
				return Id;
			}
		}

		public override string Func_Name
		{
			get
			{
				return "InstallCertificate";
			}
		}

		public override byte Func_InterfaceId
		{
			get
			{
				return 253;
			}
		}

		public override TU16 DefaultTimeOut
		{
			get
			{
				return 2;
			}
		}

		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				// The wire order is flags, then source area, then file name, and ParseBinaryStream
				// mirrors it. The enum goes through WriteEnum, so its encoded width comes from
				// CalrivoSerializeRoot, not from the size of the C# enum.
				flags.ToBinaryStream(writer);
				CalrivoSerializeRoot.WriteEnum<FileArea>(sourceArea, writer);
				filename.ToBinaryStream(writer);
			}
			catch (Exception)
			{
				throw;
			}
		}

		/// <summary>
		/// Mirrors ToBinaryStream field by field; the enum is read through ReadEnum so its width
		/// matches what WriteEnum wrote.
		/// </summary>
		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				Globals.UnPack(reader, out flags);
				sourceArea = (FileArea)CalrivoSerializeRoot.ReadEnum<FileArea>(reader);
				Globals.UnPack(reader, out filename);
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
namespace Brimeto.Core.WirelessNetworking
{
	[System.Obsolete]
	[Response]
	/// <summary>
	/// InstallCertificate_Response.
	/// </summary>
	internal class InstallCertificate_Response : DeviceResponse<InstallCertificate_Response>
	{
		/// <summary>
		/// Shares Id 3 with InstallCertificate_Request, along with Func_Name and timeout.
		/// </summary>
		public const byte Id = 3;

		/// <summary>
		/// Initializes a new instance of the InstallCertificate_Response class.
		/// The response Id is automatically assigned from the registry.
		/// </summary>
		public InstallCertificate_Response()
		{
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
				return Id;
			}
		}

		public override string Func_Name
		{
			get
			{
				return "InstallCertificate";
			}
		}

		public override byte Func_InterfaceId
		{
			get
			{
				return 253;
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
		/// The response has no payload, so nothing is written.
		/// </summary>
		public override void ToBinaryStream(BinaryWriter writer)
		{
		}

		/// <summary>
		/// Reads no bytes and marks the response Complete.
		/// </summary>
		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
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
