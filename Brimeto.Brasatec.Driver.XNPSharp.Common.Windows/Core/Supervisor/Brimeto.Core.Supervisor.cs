/*
 * Defines the request and response message classes for a group of session, access-code, capability
 * and system-time commands, each holding its fields and converting them to and from a binary
 * stream. Each request has a matching response that shares its byte identifier, exposed both as
 * the constant Id and through the overridden Func_Id. Every class reports interface 255, and all
 * but the GetSystemTime pair report a default timeout of 3. A request is filled through its
 * constructor or properties and written with ToBinaryStream, and the matching response reads its
 * fields back with ParseBinaryStream in the same order. That order is the wire layout, so writer
 * and reader must list the fields identically.
 */
using System;
using System.IO;
using System.ComponentModel;
using Brimeto.Core;
using Brimeto.Core.CommonTypes;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.Supervisor
{
	#region ResumeSession

	/// <summary>
	/// Response to ResumeSession (identifier 25), which carries no payload. It writes nothing, and
	/// parsing marks it complete without reading from the stream.
	/// </summary>
	[Brimeto.Types.Response()]
	internal class ResumeSession_Response : Brimeto.Types.Devices.DeviceResponse<ResumeSession_Response>
	{
		/// <summary>
		/// Must equal the value returned by Func_Id. The request and response of one command share
		/// this number, so change both classes together.
		/// </summary>
		public const byte Id = (byte)25;
		
		// empty constructor
		public ResumeSession_Response()
		{
		}
		
		
	#region New properties and function overrides added by protoGen4

		/// <summary>
		/// Always false here. The DefaultValue attribute records false as the default for tools
		/// that read component metadata, and it agrees with the value returned.
		/// </summary>
		[System.ComponentModel.DefaultValue(false)]
		public override bool IsInternal
		{
			get { return false; }
		}

		public override byte Func_Id
		{
			get { return 25; }
		}

		public override string Func_Name
		{
			get { return "ResumeSession"; }
		}

		public override byte Func_InterfaceId
		{
			get { return 255; }
		}

		/// <summary>
		/// The integer literal becomes a TU16 through that type's conversion from int. Most
		/// commands in this group use 3, and the GetSystemTime pair uses 2.
		/// </summary>
		public override TU16 DefaultTimeOut
		{
			get { return 3; }
		}
		
		
		/// <summary>
		/// Empty on purpose, because this response has no fields. A stream written from it contains
		/// only whatever the caller adds around the payload.
		/// </summary>
		public override void ToBinaryStream(BinaryWriter writer)
		{

		}

		/// <summary>
		/// The count argument is not used, and no bytes are consumed. Parsed is set to Complete
		/// whatever the reader holds.
		/// </summary>
		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			// This try/catch pattern repeats throughout the group. Any exception sets Parsed to
			// Failed, and then the bare throw rethrows it with its original stack trace, so
			// callers see both the status and the error.
			try
			{
				Parsed = ParsedStatus.Complete;
				return;
			} 
			catch
			{
				Parsed = ParsedStatus.Failed;
				throw;
			}
			
		}		

	#endregion

	}
	#endregion

	#region JoinSession

	/// <summary>
	/// Request for JoinSession (identifier 26), carrying two TU32 values, SessionId followed by
	/// SessionTimeout, in that order on the stream.
	/// </summary>
	[Brimeto.Types.Request()]
	internal class JoinSession_Request : Brimeto.Types.Devices.DeviceRequest<JoinSession_Request>
	{
		/// <summary>
		/// The numbered prefix on these backing fields is shared by every field of the class. The
		/// property names carry the meaning, and the serialization methods below decide the order.
		/// </summary>
		TU32 Property_0_JoinSession_Request_SessionId;
		TU32 Property_0_JoinSession_Request_SessionTimeout;
		public const byte Id = (byte)26;
		
		// empty constructor
		public JoinSession_Request()
		:
			base()
		{
			// Both fields start as fresh default TU32 instances, so a request built with this
			// constructor can be serialized before either property is assigned.
			Property_0_JoinSession_Request_SessionId = new Brimeto.Types.TU32();
			Property_0_JoinSession_Request_SessionTimeout = new Brimeto.Types.TU32();
		}
		
		// constructor for simple parameters
		public JoinSession_Request(
			Brimeto.Types.TU32 sessionId,
			Brimeto.Types.TU32 sessionTimeout)
		:
			base()
		{
			// The arguments are stored as given, with no validation or range check on either
			// value.
			Property_0_JoinSession_Request_SessionId = sessionId;
			Property_0_JoinSession_Request_SessionTimeout = sessionTimeout;
		}
		
		// Properties for all data members

		public Brimeto.Types.TU32 SessionId
		{
			get
			{
				return Property_0_JoinSession_Request_SessionId;
			}
			set
			{
				Property_0_JoinSession_Request_SessionId = value;
			}
		}

		public Brimeto.Types.TU32 SessionTimeout
		{
			get
			{
				return Property_0_JoinSession_Request_SessionTimeout;
			}
			set
			{
				Property_0_JoinSession_Request_SessionTimeout = value;
			}
		}
		
	#region New properties and function overrides added by protoGen4

		[System.ComponentModel.DefaultValue(false)]
		public override bool IsInternal
		{
			get { return false; }
		}

		public override byte Func_Id
		{
			get { return 26; }
		}

		public override string Func_Name
		{
			get { return "JoinSession"; }
		}

		public override byte Func_InterfaceId
		{
			get { return 255; }
		}

		public override TU16 DefaultTimeOut
		{
			get { return 3; }
		}
		
		
		/// <summary>
		/// Writes SessionId, then SessionTimeout. For example, with SessionId holding 7 and
		/// SessionTimeout 60, the encoding of 7 comes first, followed by that of 60. Swapping these
		/// lines would make a receiver read 60 as the session identifier.
		/// </summary>
		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				Property_0_JoinSession_Request_SessionId.ToBinaryStream(writer);
				Property_0_JoinSession_Request_SessionTimeout.ToBinaryStream(writer);
			} 
			catch
			{
				// Rethrows unchanged. Unlike parsing, writing has no status flag to update, so the
				// exception is the only signal of failure.
				throw;
			}
		}

		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				// Reads the fields in the same order that ToBinaryStream writes them.
				// Globals.UnPack assigns the out argument directly into the backing field.
				Globals.UnPack<Brimeto.Types.TU32>(reader, out Property_0_JoinSession_Request_SessionId);
				Globals.UnPack<Brimeto.Types.TU32>(reader, out Property_0_JoinSession_Request_SessionTimeout);
				// Complete is reached only after both reads succeed. If the second read throws,
				// SessionId already holds the newly read value, while Parsed becomes Failed.
				Parsed = Brimeto.Types.ParsedStatus.Complete;
				return;
			} 
			catch
			{
				Parsed = ParsedStatus.Failed;
				throw;
			}
			
		}		

	#endregion

	}
	/// <summary>
	/// Response to JoinSession, which carries no payload. Like the other empty replies, a
	/// successful parse only sets the status.
	/// </summary>
	[Brimeto.Types.Response()]
	internal class JoinSession_Response : Brimeto.Types.Devices.DeviceResponse<JoinSession_Response>
	{
		public const byte Id = (byte)26;
		
		// empty constructor
		public JoinSession_Response()
		{
		}
		
		
	#region New properties and function overrides added by protoGen4

		[System.ComponentModel.DefaultValue(false)]
		public override bool IsInternal
		{
			get { return false; }
		}

		public override byte Func_Id
		{
			get { return 26; }
		}

		public override string Func_Name
		{
			get { return "JoinSession"; }
		}

		public override byte Func_InterfaceId
		{
			get { return 255; }
		}

		public override TU16 DefaultTimeOut
		{
			get { return 3; }
		}
		
		
		public override void ToBinaryStream(BinaryWriter writer)
		{

		}

		/// <summary>
		/// Consumes nothing from the reader and ignores count.
		/// </summary>
		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				Parsed = ParsedStatus.Complete;
				return;
			} 
			catch
			{
				Parsed = ParsedStatus.Failed;
				throw;
			}
			
		}		

	#endregion

	}
	#endregion

	#region TryTerminateSession

	/// <summary>
	/// Request for TryTerminateSession (identifier 27), carrying a single TU32 session identifier.
	/// </summary>
	[Brimeto.Types.Request()]
	internal class TryTerminateSession_Request : Brimeto.Types.Devices.DeviceRequest<TryTerminateSession_Request>
	{
		TU32 Property_0_TryTerminateSession_Request_SessionId;
		public const byte Id = (byte)27;
		
		// empty constructor
		public TryTerminateSession_Request()
		:
			base()
		{
			// Starts with a default TU32, so the request can be written without first setting
			// SessionId.
			Property_0_TryTerminateSession_Request_SessionId = new Brimeto.Types.TU32();
		}
		
		// constructor for simple parameters
		public TryTerminateSession_Request(
			Brimeto.Types.TU32 sessionId)
		:
			base()
		{
			Property_0_TryTerminateSession_Request_SessionId = sessionId;
		}
		
		// Properties for all data members

		public Brimeto.Types.TU32 SessionId
		{
			get
			{
				return Property_0_TryTerminateSession_Request_SessionId;
			}
			set
			{
				Property_0_TryTerminateSession_Request_SessionId = value;
			}
		}
		
	#region New properties and function overrides added by protoGen4

		[System.ComponentModel.DefaultValue(false)]
		public override bool IsInternal
		{
			get { return false; }
		}

		public override byte Func_Id
		{
			get { return 27; }
		}

		public override string Func_Name
		{
			get { return "TryTerminateSession"; }
		}

		public override byte Func_InterfaceId
		{
			get { return 255; }
		}

		public override TU16 DefaultTimeOut
		{
			get { return 3; }
		}
		
		
		/// <summary>
		/// The payload is exactly one field, the encoded SessionId.
		/// </summary>
		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				Property_0_TryTerminateSession_Request_SessionId.ToBinaryStream(writer);
			} 
			catch
			{
				throw;
			}
		}

		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				// Reads back the single TU32 written by ToBinaryStream. A failure here leaves
				// Parsed set to Failed through the catch below.
				Globals.UnPack<Brimeto.Types.TU32>(reader, out Property_0_TryTerminateSession_Request_SessionId);
				Parsed = Brimeto.Types.ParsedStatus.Complete;
				return;
			} 
			catch
			{
				Parsed = ParsedStatus.Failed;
				throw;
			}
			
		}		

	#endregion

	}
	/// <summary>
	/// Response to TryTerminateSession, which has an empty payload and a parse that only marks
	/// completion.
	/// </summary>
	[Brimeto.Types.Response()]
	internal class TryTerminateSession_Response : Brimeto.Types.Devices.DeviceResponse<TryTerminateSession_Response>
	{
		public const byte Id = (byte)27;
		
		// empty constructor
		public TryTerminateSession_Response()
		{
		}
		
		
	#region New properties and function overrides added by protoGen4

		[System.ComponentModel.DefaultValue(false)]
		public override bool IsInternal
		{
			get { return false; }
		}

		public override byte Func_Id
		{
			get { return 27; }
		}

		public override string Func_Name
		{
			get { return "TryTerminateSession"; }
		}

		public override byte Func_InterfaceId
		{
			get { return 255; }
		}

		public override TU16 DefaultTimeOut
		{
			get { return 3; }
		}
		
		
		public override void ToBinaryStream(BinaryWriter writer)
		{

		}

		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				Parsed = ParsedStatus.Complete;
				return;
			} 
			catch
			{
				Parsed = ParsedStatus.Failed;
				throw;
			}
			
		}		

	#endregion

	}
	#endregion

	#region GetSessionInfo

	/// <summary>
	/// Request for GetSessionInfo (identifier 28), which has no fields. Its ToBinaryStream writes
	/// nothing, and its parse reads nothing.
	/// </summary>
	[Brimeto.Types.Request()]
	internal class GetSessionInfo_Request : Brimeto.Types.Devices.DeviceRequest<GetSessionInfo_Request>
	{
		public const byte Id = (byte)28;
		
		// empty constructor
		public GetSessionInfo_Request()
		:
			base()
		{
		}
		
		
	#region New properties and function overrides added by protoGen4

		[System.ComponentModel.DefaultValue(false)]
		public override bool IsInternal
		{
			get { return false; }
		}

		public override byte Func_Id
		{
			get { return 28; }
		}

		public override string Func_Name
		{
			get { return "GetSessionInfo"; }
		}

		public override byte Func_InterfaceId
		{
			get { return 255; }
		}

		public override TU16 DefaultTimeOut
		{
			get { return 3; }
		}
		
		
		public override void ToBinaryStream(BinaryWriter writer)
		{

		}

		/// <summary>
		/// Marks the request parsed without touching the reader. The count argument plays no part.
		/// </summary>
		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				Parsed = ParsedStatus.Complete;
				return;
			} 
			catch
			{
				Parsed = ParsedStatus.Failed;
				throw;
			}
			
		}		

	#endregion

	}
	/// <summary>
	/// Response to GetSessionInfo, holding one SessionInfo value whose own serialization defines
	/// the byte layout.
	/// </summary>
	[Brimeto.Types.Response()]
	internal class GetSessionInfo_Response : Brimeto.Types.Devices.DeviceResponse<GetSessionInfo_Response>
	{
		SessionInfo Property_0_GetSessionInfo_Response_Session;
		public const byte Id = (byte)28;
		
		// empty constructor
		public GetSessionInfo_Response()
		:
			base()
		{
			// A new SessionInfo is created, so Session has a value before any parse or assignment.
			Property_0_GetSessionInfo_Response_Session = new SessionInfo();
		}
		
		// constructor for simple parameters
		public GetSessionInfo_Response(
			SessionInfo session)
		:
			base()
		{
			// Stores the supplied SessionInfo as given.
			Property_0_GetSessionInfo_Response_Session = session;
		}
		
		// Properties for all data members

		public SessionInfo Session
		{
			get
			{
				return Property_0_GetSessionInfo_Response_Session;
			}
			set
			{
				Property_0_GetSessionInfo_Response_Session = value;
			}
		}
		
	#region New properties and function overrides added by protoGen4

		[System.ComponentModel.DefaultValue(false)]
		public override bool IsInternal
		{
			get { return false; }
		}

		public override byte Func_Id
		{
			get { return 28; }
		}

		public override string Func_Name
		{
			get { return "GetSessionInfo"; }
		}

		public override byte Func_InterfaceId
		{
			get { return 255; }
		}

		public override TU16 DefaultTimeOut
		{
			get { return 3; }
		}
		
		
		/// <summary>
		/// Delegates the whole payload to SessionInfo.ToBinaryStream. Changing SessionInfo's layout
		/// changes this message's layout as well.
		/// </summary>
		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				Property_0_GetSessionInfo_Response_Session.ToBinaryStream(writer);
			} 
			catch
			{
				throw;
			}
		}

		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				// The generic argument selects how SessionInfo is unpacked. The result replaces
				// the instance created in the constructor.
				Globals.UnPack<SessionInfo>(reader, out Property_0_GetSessionInfo_Response_Session);
				Parsed = Brimeto.Types.ParsedStatus.Complete;
				return;
			} 
			catch
			{
				Parsed = ParsedStatus.Failed;
				throw;
			}
			
		}		

	#endregion

	}
	#endregion

	#region AbandonSession

	/// <summary>
	/// Request for AbandonSession (identifier 29), carrying one TU32 session identifier.
	/// </summary>
	[Brimeto.Types.Request()]
	internal class AbandonSession_Request : Brimeto.Types.Devices.DeviceRequest<AbandonSession_Request>
	{
		TU32 Property_0_AbandonSession_Request_SessionId;
		public const byte Id = (byte)29;
		
		// empty constructor
		public AbandonSession_Request()
		:
			base()
		{
			Property_0_AbandonSession_Request_SessionId = new Brimeto.Types.TU32();
		}
		
		// constructor for simple parameters
		public AbandonSession_Request(
			Brimeto.Types.TU32 sessionId)
		:
			base()
		{
			Property_0_AbandonSession_Request_SessionId = sessionId;
		}
		
		// Properties for all data members

		public Brimeto.Types.TU32 SessionId
		{
			get
			{
				return Property_0_AbandonSession_Request_SessionId;
			}
			set
			{
				Property_0_AbandonSession_Request_SessionId = value;
			}
		}
		
	#region New properties and function overrides added by protoGen4

		[System.ComponentModel.DefaultValue(false)]
		public override bool IsInternal
		{
			get { return false; }
		}

		public override byte Func_Id
		{
			get { return 29; }
		}

		public override string Func_Name
		{
			get { return "AbandonSession"; }
		}

		public override byte Func_InterfaceId
		{
			get { return 255; }
		}

		public override TU16 DefaultTimeOut
		{
			get { return 3; }
		}
		
		
		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				// The payload is only the encoded SessionId.
				Property_0_AbandonSession_Request_SessionId.ToBinaryStream(writer);
			} 
			catch
			{
				throw;
			}
		}

		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				Globals.UnPack<Brimeto.Types.TU32>(reader, out Property_0_AbandonSession_Request_SessionId);
				Parsed = Brimeto.Types.ParsedStatus.Complete;
				return;
			} 
			catch
			{
				Parsed = ParsedStatus.Failed;
				throw;
			}
			
		}		

	#endregion

	}
	/// <summary>
	/// Response to AbandonSession, carrying one TU32 named NewOwnerAddress, the only value this
	/// reply returns.
	/// </summary>
	[Brimeto.Types.Response()]
	internal class AbandonSession_Response : Brimeto.Types.Devices.DeviceResponse<AbandonSession_Response>
	{
		TU32 Property_0_AbandonSession_Response_NewOwnerAddress;
		public const byte Id = (byte)29;
		
		// empty constructor
		public AbandonSession_Response()
		:
			base()
		{
			// Starts with a default TU32 until a parse or the property setter replaces it.
			Property_0_AbandonSession_Response_NewOwnerAddress = new Brimeto.Types.TU32();
		}
		
		// constructor for simple parameters
		public AbandonSession_Response(
			Brimeto.Types.TU32 newOwnerAddress)
		:
			base()
		{
			Property_0_AbandonSession_Response_NewOwnerAddress = newOwnerAddress;
		}
		
		// Properties for all data members

		public Brimeto.Types.TU32 NewOwnerAddress
		{
			get
			{
				return Property_0_AbandonSession_Response_NewOwnerAddress;
			}
			set
			{
				Property_0_AbandonSession_Response_NewOwnerAddress = value;
			}
		}
		
	#region New properties and function overrides added by protoGen4

		[System.ComponentModel.DefaultValue(false)]
		public override bool IsInternal
		{
			get { return false; }
		}

		public override byte Func_Id
		{
			get { return 29; }
		}

		public override string Func_Name
		{
			get { return "AbandonSession"; }
		}

		public override byte Func_InterfaceId
		{
			get { return 255; }
		}

		public override TU16 DefaultTimeOut
		{
			get { return 3; }
		}
		
		
		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				// Writes the single TU32 value, in the same format the request classes use for
				// their TU32 fields.
				Property_0_AbandonSession_Response_NewOwnerAddress.ToBinaryStream(writer);
			} 
			catch
			{
				throw;
			}
		}

		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				// Reads exactly one TU32 and then marks the response complete.
				Globals.UnPack<Brimeto.Types.TU32>(reader, out Property_0_AbandonSession_Response_NewOwnerAddress);
				Parsed = Brimeto.Types.ParsedStatus.Complete;
				return;
			} 
			catch
			{
				Parsed = ParsedStatus.Failed;
				throw;
			}
			
		}		

	#endregion

	}
	#endregion

	#region GetUnlockAccessCode

	/// <summary>
	/// Request for GetUnlockAccessCode (identifier 31), carrying one InstrumentAccessLevel enum
	/// value rather than a wrapped numeric type.
	/// </summary>
	[Brimeto.Types.Request()]
	internal class GetUnlockAccessCode_Request : Brimeto.Types.Devices.DeviceRequest<GetUnlockAccessCode_Request>
	{
		InstrumentAccessLevel Property_0_GetUnlockAccessCode_Request_Level;
		public const byte Id = (byte)31;
		
		// empty constructor
		public GetUnlockAccessCode_Request()
		:
			base()
		{
			// Defaults to InstrumentAccessLevel.Locked, so an unset request asks about that level.
			Property_0_GetUnlockAccessCode_Request_Level = InstrumentAccessLevel.Locked;
		}
		
		// constructor for simple parameters
		public GetUnlockAccessCode_Request(
			InstrumentAccessLevel level)
		:
			base()
		{
			// Stores any enum value passed in, including values outside the declared members,
			// because enums in C# are not range-checked on assignment.
			Property_0_GetUnlockAccessCode_Request_Level = level;
		}
		
		// Properties for all data members

		public InstrumentAccessLevel Level
		{
			get
			{
				return Property_0_GetUnlockAccessCode_Request_Level;
			}
			set
			{
				Property_0_GetUnlockAccessCode_Request_Level = value;
			}
		}
		
	#region New properties and function overrides added by protoGen4

		[System.ComponentModel.DefaultValue(false)]
		public override bool IsInternal
		{
			get { return false; }
		}

		public override byte Func_Id
		{
			get { return 31; }
		}

		public override string Func_Name
		{
			get { return "GetUnlockAccessCode"; }
		}

		public override byte Func_InterfaceId
		{
			get { return 255; }
		}

		public override TU16 DefaultTimeOut
		{
			get { return 3; }
		}
		
		
		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				// Enum values go through the static WriteEnum helper instead of an instance
				// ToBinaryStream, so the helper decides how many bytes the level occupies.
				Brimeto.Types.Devices.CalrivoSerializeRoot.WriteEnum<InstrumentAccessLevel>(Property_0_GetUnlockAccessCode_Request_Level, writer);
			} 
			catch
			{
				throw;
			}
		}

		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				// ReadEnum is cast back to InstrumentAccessLevel. Nothing here checks that the
				// value read matches a declared member.
				Property_0_GetUnlockAccessCode_Request_Level = (InstrumentAccessLevel)Brimeto.Types.Devices.CalrivoSerializeRoot.ReadEnum<InstrumentAccessLevel>(reader);
				Parsed = Brimeto.Types.ParsedStatus.Complete;
				return;
			} 
			catch
			{
				Parsed = ParsedStatus.Failed;
				throw;
			}
			
		}		

	#endregion

	}
	/// <summary>
	/// Response to GetUnlockAccessCode, carrying the returned code as one TU32.
	/// </summary>
	[Brimeto.Types.Response()]
	internal class GetUnlockAccessCode_Response : Brimeto.Types.Devices.DeviceResponse<GetUnlockAccessCode_Response>
	{
		TU32 Property_0_GetUnlockAccessCode_Response_Code;
		public const byte Id = (byte)31;
		
		// empty constructor
		public GetUnlockAccessCode_Response()
		:
			base()
		{
			Property_0_GetUnlockAccessCode_Response_Code = new Brimeto.Types.TU32();
		}
		
		// constructor for simple parameters
		public GetUnlockAccessCode_Response(
			Brimeto.Types.TU32 code)
		:
			base()
		{
			Property_0_GetUnlockAccessCode_Response_Code = code;
		}
		
		// Properties for all data members

		public Brimeto.Types.TU32 Code
		{
			get
			{
				return Property_0_GetUnlockAccessCode_Response_Code;
			}
			set
			{
				Property_0_GetUnlockAccessCode_Response_Code = value;
			}
		}
		
	#region New properties and function overrides added by protoGen4

		[System.ComponentModel.DefaultValue(false)]
		public override bool IsInternal
		{
			get { return false; }
		}

		public override byte Func_Id
		{
			get { return 31; }
		}

		public override string Func_Name
		{
			get { return "GetUnlockAccessCode"; }
		}

		public override byte Func_InterfaceId
		{
			get { return 255; }
		}

		public override TU16 DefaultTimeOut
		{
			get { return 3; }
		}
		
		
		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				// Writes the code as a single TU32.
				Property_0_GetUnlockAccessCode_Response_Code.ToBinaryStream(writer);
			} 
			catch
			{
				throw;
			}
		}

		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				// Reads the code and marks the response complete. On an exception the catch sets
				// Failed and rethrows.
				Globals.UnPack<Brimeto.Types.TU32>(reader, out Property_0_GetUnlockAccessCode_Response_Code);
				Parsed = Brimeto.Types.ParsedStatus.Complete;
				return;
			} 
			catch
			{
				Parsed = ParsedStatus.Failed;
				throw;
			}
			
		}		

	#endregion

	}
	#endregion

	#region GetCapabilitiesEx

	/// <summary>
	/// Request for GetCapabilitiesEx (identifier 32), holding a TBool flag, a CapabilityType and an
	/// array of TU16 capability identifiers. This class does not override ToBinaryStream or
	/// ParseBinaryStream, so the implementations inherited from DeviceRequest apply to it.
	/// </summary>
	[Brimeto.Types.Request()]
	internal class GetCapabilitiesEx_Request : Brimeto.Types.Devices.DeviceRequest<GetCapabilitiesEx_Request>
	{
		TBool Property_0_GetCapabilitiesEx_Request_Actual;
		CapabilityType Property_0_GetCapabilitiesEx_Request_Type;
		TArray<Brimeto.Types.TU16> Property_0_GetCapabilitiesEx_Request_CapIds;
		public const byte Id = (byte)32;
		
		// empty constructor
		public GetCapabilitiesEx_Request()
		:
			base()
		{
			Property_0_GetCapabilitiesEx_Request_Actual = new Brimeto.Types.TBool();
			// Defaults are a fresh TBool, CapabilityType.None and an empty TArray, so every field
			// holds a value from construction.
			Property_0_GetCapabilitiesEx_Request_Type = CapabilityType.None;
			Property_0_GetCapabilitiesEx_Request_CapIds = new TArray<Brimeto.Types.TU16>();
		}
		
		// constructor for simple parameters
		public GetCapabilitiesEx_Request(
			Brimeto.Types.TBool actual,
			CapabilityType type,
			TArray<Brimeto.Types.TU16> capIds)
		:
			base()
		{
			Property_0_GetCapabilitiesEx_Request_Actual = actual;
			Property_0_GetCapabilitiesEx_Request_Type = type;
			// The three arguments are stored as given, with no check on the array contents.
			Property_0_GetCapabilitiesEx_Request_CapIds = capIds;
		}
		
		// Properties for all data members

		public Brimeto.Types.TBool Actual
		{
			get
			{
				return Property_0_GetCapabilitiesEx_Request_Actual;
			}
			set
			{
				Property_0_GetCapabilitiesEx_Request_Actual = value;
			}
		}

		public CapabilityType Type
		{
			get
			{
				return Property_0_GetCapabilitiesEx_Request_Type;
			}
			set
			{
				Property_0_GetCapabilitiesEx_Request_Type = value;
			}
		}

		/// <summary>
		/// Exposes the TArray as a plain TU16 array through the cast conversion between the two
		/// types. Callers work with arrays while the field keeps the TArray form.
		/// </summary>
		public TU16[] CapIds
		{
			get
			{
				return (TU16[])Property_0_GetCapabilitiesEx_Request_CapIds;
			}
			set
			{
				// Converts an incoming array back to TArray before storing it.
				Property_0_GetCapabilitiesEx_Request_CapIds = (TArray<Brimeto.Types.TU16>)value;
			}
		}
		
	#region New properties and function overrides added by protoGen4

		[System.ComponentModel.DefaultValue(false)]
		public override bool IsInternal
		{
			get { return false; }
		}

		public override byte Func_Id
		{
			get { return 32; }
		}

		public override string Func_Name
		{
			get { return "GetCapabilitiesEx"; }
		}

		public override byte Func_InterfaceId
		{
			get { return 255; }
		}

		public override TU16 DefaultTimeOut
		{
			get { return 3; }
		}
		

	#endregion

	}
	/// <summary>
	/// Response to GetCapabilitiesEx, holding an array of CapabilityV2 entries.
	/// </summary>
	[Brimeto.Types.Response()]
	internal class GetCapabilitiesEx_Response : Brimeto.Types.Devices.DeviceResponse<GetCapabilitiesEx_Response>
	{
		TArray<CapabilityV2> Property_0_GetCapabilitiesEx_Response_Caps;
		public const byte Id = (byte)32;
		
		// empty constructor
		public GetCapabilitiesEx_Response()
		:
			base()
		{
			// Starts as an empty TArray, so Caps returns an array before any parse.
			Property_0_GetCapabilitiesEx_Response_Caps = new TArray<CapabilityV2>();
		}
		
		// constructor for simple parameters
		public GetCapabilitiesEx_Response(
			TArray<CapabilityV2> caps)
		:
			base()
		{
			Property_0_GetCapabilitiesEx_Response_Caps = caps;
		}
		
		// Properties for all data members

		public CapabilityV2[] Caps
		{
			get
			{
				return (CapabilityV2[])Property_0_GetCapabilitiesEx_Response_Caps;
			}
			set
			{
				Property_0_GetCapabilitiesEx_Response_Caps = (TArray<CapabilityV2>)value;
			}
		}
		
	#region New properties and function overrides added by protoGen4

		[System.ComponentModel.DefaultValue(false)]
		public override bool IsInternal
		{
			get { return false; }
		}

		public override byte Func_Id
		{
			get { return 32; }
		}

		public override string Func_Name
		{
			get { return "GetCapabilitiesEx"; }
		}

		public override byte Func_InterfaceId
		{
			get { return 255; }
		}

		public override TU16 DefaultTimeOut
		{
			get { return 3; }
		}
		
		
		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				// The TArray writes itself, including however it encodes its element count,
				// followed by each CapabilityV2.
				Property_0_GetCapabilitiesEx_Response_Caps.ToBinaryStream(writer);
			} 
			catch
			{
				throw;
			}
		}

		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				// UnPack reads the whole array as one TArray value, so the element count comes
				// from the stream and not from count.
				Globals.UnPack<TArray<CapabilityV2>>(reader, out Property_0_GetCapabilitiesEx_Response_Caps);
				Parsed = Brimeto.Types.ParsedStatus.Complete;
				return;
			} 
			catch
			{
				Parsed = ParsedStatus.Failed;
				throw;
			}
			
		}		

	#endregion

	}
	#endregion

	#region SetSystemTime

	/// <summary>
	/// Request for SetSystemTime (identifier 33), carrying one TSyncTime value.
	/// </summary>
	[Brimeto.Types.Request()]
	internal class SetSystemTime_Request : Brimeto.Types.Devices.DeviceRequest<SetSystemTime_Request>
	{
		TSyncTime Property_0_SetSystemTime_Request_SystemTime;
		public const byte Id = (byte)33;
		
		// empty constructor
		public SetSystemTime_Request()
		:
			base()
		{
			// A default TSyncTime is used until a time is supplied.
			Property_0_SetSystemTime_Request_SystemTime = new TSyncTime();
		}
		
		// constructor for simple parameters
		public SetSystemTime_Request(
			TSyncTime systemTime)
		:
			base()
		{
			Property_0_SetSystemTime_Request_SystemTime = systemTime;
		}
		
		// Properties for all data members

		public TSyncTime SystemTime
		{
			get
			{
				return Property_0_SetSystemTime_Request_SystemTime;
			}
			set
			{
				Property_0_SetSystemTime_Request_SystemTime = value;
			}
		}
		
	#region New properties and function overrides added by protoGen4

		[System.ComponentModel.DefaultValue(false)]
		public override bool IsInternal
		{
			get { return false; }
		}

		public override byte Func_Id
		{
			get { return 33; }
		}

		public override string Func_Name
		{
			get { return "SetSystemTime"; }
		}

		public override byte Func_InterfaceId
		{
			get { return 255; }
		}

		public override TU16 DefaultTimeOut
		{
			get { return 3; }
		}
		
		
		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				// The payload is the TSyncTime encoding alone, in whatever format
				// TSyncTime.ToBinaryStream defines.
				Property_0_SetSystemTime_Request_SystemTime.ToBinaryStream(writer);
			} 
			catch
			{
				throw;
			}
		}

		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				// Reads one TSyncTime, which replaces the default created in the constructor.
				Globals.UnPack<TSyncTime>(reader, out Property_0_SetSystemTime_Request_SystemTime);
				Parsed = Brimeto.Types.ParsedStatus.Complete;
				return;
			} 
			catch
			{
				Parsed = ParsedStatus.Failed;
				throw;
			}
			
		}		

	#endregion

	}
	/// <summary>
	/// Response to SetSystemTime, which has an empty payload.
	/// </summary>
	[Brimeto.Types.Response()]
	internal class SetSystemTime_Response : Brimeto.Types.Devices.DeviceResponse<SetSystemTime_Response>
	{
		public const byte Id = (byte)33;
		
		// empty constructor
		public SetSystemTime_Response()
		{
		}
		
		
	#region New properties and function overrides added by protoGen4

		[System.ComponentModel.DefaultValue(false)]
		public override bool IsInternal
		{
			get { return false; }
		}

		public override byte Func_Id
		{
			get { return 33; }
		}

		public override string Func_Name
		{
			get { return "SetSystemTime"; }
		}

		public override byte Func_InterfaceId
		{
			get { return 255; }
		}

		public override TU16 DefaultTimeOut
		{
			get { return 3; }
		}
		
		
		public override void ToBinaryStream(BinaryWriter writer)
		{

		}

		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				Parsed = ParsedStatus.Complete;
				return;
			} 
			catch
			{
				Parsed = ParsedStatus.Failed;
				throw;
			}
			
		}		

	#endregion

	}
	#endregion

	#region GetSystemTime

	/// <summary>
	/// Request for GetSystemTime (identifier 34), which has no fields to write or read.
	/// </summary>
	[Brimeto.Types.Request()]
	internal class GetSystemTime_Request : Brimeto.Types.Devices.DeviceRequest<GetSystemTime_Request>
	{
		public const byte Id = (byte)34;
		
		// empty constructor
		public GetSystemTime_Request()
		:
			base()
		{
		}
		
		
	#region New properties and function overrides added by protoGen4

		[System.ComponentModel.DefaultValue(false)]
		public override bool IsInternal
		{
			get { return false; }
		}

		public override byte Func_Id
		{
			get { return 34; }
		}

		public override string Func_Name
		{
			get { return "GetSystemTime"; }
		}

		public override byte Func_InterfaceId
		{
			get { return 255; }
		}

		/// <summary>
		/// Returns 2, unlike the 3 used by the other commands in this group. The response class
		/// below reports the same value.
		/// </summary>
		public override TU16 DefaultTimeOut
		{
			get { return 2; }
		}
		
		
		public override void ToBinaryStream(BinaryWriter writer)
		{

		}

		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				Parsed = ParsedStatus.Complete;
				return;
			} 
			catch
			{
				Parsed = ParsedStatus.Failed;
				throw;
			}
			
		}		

	#endregion

	}
	/// <summary>
	/// Response to GetSystemTime, holding a TSyncTime followed by eight TU32 parts from Year to
	/// MilliSecond. This class overrides ToBinaryStream but not ParseBinaryStream, so parsing uses
	/// the implementation inherited from DeviceResponse.
	/// </summary>
	[Brimeto.Types.Response()]
	internal class GetSystemTime_Response : Brimeto.Types.Devices.DeviceResponse<GetSystemTime_Response>
	{
		/// <summary>
		/// The numeric prefixes 0 to 8 on these fields follow the order in which ToBinaryStream
		/// writes them.
		/// </summary>
		TSyncTime Property_0_GetSystemTime_Response_SystemTime;
		TU32 Property_1_GetSystemTime_Response_Year;
		TU32 Property_2_GetSystemTime_Response_Month;
		TU32 Property_3_GetSystemTime_Response_DayOfWeek;
		TU32 Property_4_GetSystemTime_Response_Day;
		TU32 Property_5_GetSystemTime_Response_Hour;
		TU32 Property_6_GetSystemTime_Response_Minute;
		TU32 Property_7_GetSystemTime_Response_Second;
		TU32 Property_8_GetSystemTime_Response_MilliSecond;
		public const byte Id = (byte)34;
		
		// empty constructor
		public GetSystemTime_Response()
		:
			base()
		{
			// Every field gets a default instance, so the response can be written even when only
			// some parts have been set.
			Property_0_GetSystemTime_Response_SystemTime = new TSyncTime();
			Property_1_GetSystemTime_Response_Year = new Brimeto.Types.TU32();
			Property_2_GetSystemTime_Response_Month = new Brimeto.Types.TU32();
			Property_3_GetSystemTime_Response_DayOfWeek = new Brimeto.Types.TU32();
			Property_4_GetSystemTime_Response_Day = new Brimeto.Types.TU32();
			Property_5_GetSystemTime_Response_Hour = new Brimeto.Types.TU32();
			Property_6_GetSystemTime_Response_Minute = new Brimeto.Types.TU32();
			Property_7_GetSystemTime_Response_Second = new Brimeto.Types.TU32();
			Property_8_GetSystemTime_Response_MilliSecond = new Brimeto.Types.TU32();
		}
		
		// constructor for simple parameters
		public GetSystemTime_Response(
			TSyncTime systemTime,
			Brimeto.Types.TU32 year,
			Brimeto.Types.TU32 month,
			Brimeto.Types.TU32 dayOfWeek,
			Brimeto.Types.TU32 day,
			Brimeto.Types.TU32 hour,
			Brimeto.Types.TU32 minute,
			Brimeto.Types.TU32 second,
			Brimeto.Types.TU32 milliSecond)
		:
			base()
		{
			// All nine arguments are stored as given. The constructor does not cross-check the
			// separate date parts against SystemTime or against each other.
			Property_0_GetSystemTime_Response_SystemTime = systemTime;
			Property_1_GetSystemTime_Response_Year = year;
			Property_2_GetSystemTime_Response_Month = month;
			Property_3_GetSystemTime_Response_DayOfWeek = dayOfWeek;
			Property_4_GetSystemTime_Response_Day = day;
			Property_5_GetSystemTime_Response_Hour = hour;
			Property_6_GetSystemTime_Response_Minute = minute;
			Property_7_GetSystemTime_Response_Second = second;
			Property_8_GetSystemTime_Response_MilliSecond = milliSecond;
		}
		
		// Properties for all data members

		public TSyncTime SystemTime
		{
			get
			{
				return Property_0_GetSystemTime_Response_SystemTime;
			}
			set
			{
				Property_0_GetSystemTime_Response_SystemTime = value;
			}
		}

		public Brimeto.Types.TU32 Year
		{
			get
			{
				return Property_1_GetSystemTime_Response_Year;
			}
			set
			{
				Property_1_GetSystemTime_Response_Year = value;
			}
		}

		public Brimeto.Types.TU32 Month
		{
			get
			{
				return Property_2_GetSystemTime_Response_Month;
			}
			set
			{
				Property_2_GetSystemTime_Response_Month = value;
			}
		}

		public Brimeto.Types.TU32 DayOfWeek
		{
			get
			{
				return Property_3_GetSystemTime_Response_DayOfWeek;
			}
			set
			{
				Property_3_GetSystemTime_Response_DayOfWeek = value;
			}
		}

		public Brimeto.Types.TU32 Day
		{
			get
			{
				return Property_4_GetSystemTime_Response_Day;
			}
			set
			{
				Property_4_GetSystemTime_Response_Day = value;
			}
		}

		public Brimeto.Types.TU32 Hour
		{
			get
			{
				return Property_5_GetSystemTime_Response_Hour;
			}
			set
			{
				Property_5_GetSystemTime_Response_Hour = value;
			}
		}

		public Brimeto.Types.TU32 Minute
		{
			get
			{
				return Property_6_GetSystemTime_Response_Minute;
			}
			set
			{
				Property_6_GetSystemTime_Response_Minute = value;
			}
		}

		public Brimeto.Types.TU32 Second
		{
			get
			{
				return Property_7_GetSystemTime_Response_Second;
			}
			set
			{
				Property_7_GetSystemTime_Response_Second = value;
			}
		}

		public Brimeto.Types.TU32 MilliSecond
		{
			get
			{
				return Property_8_GetSystemTime_Response_MilliSecond;
			}
			set
			{
				Property_8_GetSystemTime_Response_MilliSecond = value;
			}
		}
		
	#region New properties and function overrides added by protoGen4

		[System.ComponentModel.DefaultValue(false)]
		public override bool IsInternal
		{
			get { return false; }
		}

		public override byte Func_Id
		{
			get { return 34; }
		}

		public override string Func_Name
		{
			get { return "GetSystemTime"; }
		}

		public override byte Func_InterfaceId
		{
			get { return 255; }
		}

		public override TU16 DefaultTimeOut
		{
			get { return 2; }
		}
		
		
		/// <summary>
		/// Writes SystemTime first, then Year, Month, DayOfWeek, Day, Hour, Minute, Second and
		/// MilliSecond. DayOfWeek sits between Month and Day, so a reader must expect that position
		/// and not calendar order.
		/// </summary>
		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				// For example, with Month holding 3, DayOfWeek 2 and Day 14, the stream carries
				// the TSyncTime, then the year, then 3, 2 and 14 in that order, before the hour.
				Property_0_GetSystemTime_Response_SystemTime.ToBinaryStream(writer);
				Property_1_GetSystemTime_Response_Year.ToBinaryStream(writer);
				Property_2_GetSystemTime_Response_Month.ToBinaryStream(writer);
				Property_3_GetSystemTime_Response_DayOfWeek.ToBinaryStream(writer);
				Property_4_GetSystemTime_Response_Day.ToBinaryStream(writer);
				Property_5_GetSystemTime_Response_Hour.ToBinaryStream(writer);
				Property_6_GetSystemTime_Response_Minute.ToBinaryStream(writer);
				Property_7_GetSystemTime_Response_Second.ToBinaryStream(writer);
				Property_8_GetSystemTime_Response_MilliSecond.ToBinaryStream(writer);
			} 
			catch
			{
				// Rethrows any failure from the nine writes. Fields written before the failing one
				// remain in the writer's stream.
				throw;
			}
		}

	#endregion

	}
	#endregion


	
}
