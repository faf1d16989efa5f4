/*
 * Defines three binary-serializable device value types and two request/response pairs that carry
 * lists of those values over interface 25. TVariable and TVariableInfo each hold three typed
 * fields, and TVariableHolder nests one of each. Every type writes its fields to a BinaryWriter in
 * a fixed order and reads them back in the same order through Globals.UnPack. Parsing sets Parsed
 * to Complete on success, or to Failed before rethrowing. The two request classes send a
 * TArray<TVariable> as their whole payload, while the matching responses carry no fields.
 */
using System;

using System.IO;
using System.ComponentModel;

using Brimeto.Types;
using Brimeto.Types.Devices;
using Brimeto.Core.CommonTypes;

namespace Brimeto.Core.Variables
{
	/// <summary>
	/// Value type id 35; the wire form is interfaceId, then id, then data, with no extra framing
	/// added here.
	/// </summary>
	[Data]
	internal class TVariable : DeviceValueType
	{
		#region ctors
		/// <summary>
		/// Allocates empty field objects so that a fresh instance can be serialized or compared
		/// without hitting a null field.
		/// </summary>
		public TVariable()
		{
			interfaceId = new TU8();
			id = new TU16();
			data = new TBlob();
		}

		/// <summary>
		/// Stores the given references unchanged; a null argument makes a later ToBinaryStream or
		/// Equals call throw when it reaches that field.
		/// </summary>
		public TVariable(TU8 interfaceId, TU16 id, TBlob data)
		{
			this.interfaceId = interfaceId;
			this.id = id;
			this.data = data;
		}
		#endregion

		#region Variable definitions
		private TU8 interfaceId;
		//Id of the interface used to set this variable.
		public TU8 InterfaceId { get { return this.interfaceId; } set { this.interfaceId = value; } }
		private TU16 id;
		//Id of the Variable
		public TU16 Id { get { return this.id; } set { this.id = value; } }
		private TBlob data;
		//Byte array containing the variable value
		public TBlob Data { get { return this.data; } set { this.data = value; } }
		#endregion 
	
		//Define the type id (struct)
		new public const UInt16 TypeId = 35;
		public override UInt16 Type_Id
		{
			get { return TypeId; }
		}

		#region Framework overloads
		/// <summary>
		/// A constant hash stays consistent with the field-by-field Equals whatever the field
		/// values are, since equal instances always share the hash.
		/// </summary>
		public override int GetHashCode()
		{
			return 0; 
		}
		/// <summary>
		/// Requires an exact runtime type match; any other type, including a subclass, is handed to
		/// base.Equals. Fields are compared in declaration order, and the method returns false at
		/// the first one that differs.
		/// </summary>
		public override bool Equals(Object obj)
		{
			if (obj == null)
				return false;
			bool isEqual = obj.GetType() == typeof(TVariable);
			if (!isEqual)
				return base.Equals(obj);
			TVariable b = (TVariable)obj;
			if (!this.interfaceId.Equals(b.interfaceId)) return false;
			if (!this.id.Equals(b.id)) return false;
			if (!this.data.Equals(b.data)) return false;
			return true;
		}
		/// <summary>
		/// The casts to object avoid calling this operator again; two nulls compare equal, exactly
		/// one null compares unequal, and otherwise the result comes from Equals.
		/// </summary>
		public static bool operator ==(TVariable a, TVariable b)
		{
			if (((object)a == null) || ((object)b == null))
				return ((object)a == null) && ((object)b == null);
			return a.Equals(b);
		}
		public static bool operator !=(TVariable a, TVariable b)
		{
			return !(a == b);
		}
		#endregion
		
		#region ToBinaryStream/ParseBinaryStream
		/// <summary>
		/// The write order must match the read order in ParseBinaryStream; swapping any two calls
		/// breaks the round trip. The catch rethrows the exception unchanged.
		/// </summary>
		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				interfaceId.ToBinaryStream(writer);
				id.ToBinaryStream(writer);
				data.ToBinaryStream(writer);
			}
			catch (Exception)
			{
				throw ;
			}
		}
		/// <summary>
		/// The count argument is not used; each UnPack call consumes exactly its own field from the
		/// reader. Parsed is set to Failed before the exception propagates, so a caller that
		/// catches it can still read the status.
		/// </summary>
		public override void ParseBinaryStream(BinaryReader reader, Int32 count)
		{
			try
			{
				// The out parameters replace the field objects created by the constructor instead
				// of filling them.
				Globals.UnPack(reader, out this.interfaceId);
				Globals.UnPack(reader, out this.id);
				Globals.UnPack(reader, out this.data);
				Parsed = ParsedStatus.Complete;
			}
			catch (Exception)
			{
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}
		#endregion
	}
	/// <summary>
	/// Value type id 36; it holds metadata serialized as category, then storageTime, then checkSum.
	/// </summary>
	[Data]
	internal class TVariableInfo : DeviceValueType
	{
		#region ctors
		public TVariableInfo()
		{
			category = new TU16();
			storageTime = new TSyncTime();
			// Unlike the other two fields, the checksum starts with an explicit 0u value.
			checkSum = new TU32(0u);
		}

		public TVariableInfo(TU16 category, TSyncTime storageTime, TU32 checkSum)
		{
			this.category = category;
			this.storageTime = storageTime;
			this.checkSum = checkSum;
		}
		#endregion

		#region Variable definitions
		private TU16 category;
		//Id of Category this variable belongs to.
		public TU16 Category { get { return this.category; } set { this.category = value; } }
		private TSyncTime storageTime;
		//Time when variable where stored last time.
		public TSyncTime StorageTime { get { return this.storageTime; } set { this.storageTime = value; } }
		private TU32 checkSum;
		//Checksum of variable value.
		public TU32 CheckSum { get { return this.checkSum; } set { this.checkSum = value; } }
		#endregion 
	
		//Define the type id (struct)
		new public const UInt16 TypeId = 36;
		public override UInt16 Type_Id
		{
			get { return TypeId; }
		}

		#region Framework overloads
		public override int GetHashCode()
		{
			return 0; 
		}
		/// <summary>
		/// Same scheme as TVariable.Equals: an exact type check, then category, storageTime and
		/// checkSum are compared in order.
		/// </summary>
		public override bool Equals(Object obj)
		{
			if (obj == null)
				return false;
			bool isEqual = obj.GetType() == typeof(TVariableInfo);
			if (!isEqual)
				return base.Equals(obj);
			TVariableInfo b = (TVariableInfo)obj;
			if (!this.category.Equals(b.category)) return false;
			if (!this.storageTime.Equals(b.storageTime)) return false;
			if (!this.checkSum.Equals(b.checkSum)) return false;
			return true;
		}
		public static bool operator ==(TVariableInfo a, TVariableInfo b)
		{
			if (((object)a == null) || ((object)b == null))
				return ((object)a == null) && ((object)b == null);
			return a.Equals(b);
		}
		public static bool operator !=(TVariableInfo a, TVariableInfo b)
		{
			return !(a == b);
		}
		#endregion
		
		#region ToBinaryStream/ParseBinaryStream
		/// <summary>
		/// The write order category, storageTime, checkSum must stay mirrored in ParseBinaryStream.
		/// </summary>
		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				category.ToBinaryStream(writer);
				storageTime.ToBinaryStream(writer);
				checkSum.ToBinaryStream(writer);
			}
			catch (Exception)
			{
				throw ;
			}
		}
		/// <summary>
		/// Reads the three fields in write order; on any failure Parsed becomes Failed and the
		/// exception is rethrown.
		/// </summary>
		public override void ParseBinaryStream(BinaryReader reader, Int32 count)
		{
			try
			{
				Globals.UnPack(reader, out this.category);
				Globals.UnPack(reader, out this.storageTime);
				Globals.UnPack(reader, out this.checkSum);
				Parsed = ParsedStatus.Complete;
			}
			catch (Exception)
			{
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}
		#endregion
	}
	/// <summary>
	/// Value type id 37; its bytes are exactly the TVariableInfo bytes followed by the TVariable
	/// bytes.
	/// </summary>
	[Data]
	internal class TVariableHolder : DeviceValueType 
	{
		#region ctors
		public TVariableHolder()
		{
			varInfo = new TVariableInfo();
			var = new TVariable();
		}
		public TVariableHolder(TVariableInfo varInfo, TVariable var)
		{
			this.varInfo = varInfo;
			this.var = var;
		}
		#endregion
		#region Variable definitions
		private TVariableInfo varInfo;
		public  TVariableInfo VarInfo { get { return varInfo; } set { varInfo = value; } }
		private TVariable var;
		public  TVariable Var { get { return var; } set { var = value; } }
		#endregion 
		new public const UInt16 TypeId = 37;
		public override UInt16 Type_Id
		{
			get { return TypeId; }
		}

		#region Framework overloads
		public override int GetHashCode()
		{
			return 0; 
		}
		/// <summary>
		/// Equality is deep, because it delegates to the nested Equals overrides; two holders match
		/// only when all six inner fields match.
		/// </summary>
		public override bool Equals(Object obj)
		{
			if (obj == null)
				return false;
			bool isEqual = obj.GetType() == typeof(TVariableHolder);
			if (!isEqual)
				return base.Equals(obj);
			TVariableHolder b = (TVariableHolder)obj;
			if (!this.varInfo.Equals(b.varInfo)) return false;
			if (!this.var.Equals(b.var)) return false;
			return true;
		}
		public static bool operator ==(TVariableHolder a, TVariableHolder b)
		{
			if (((object)a == null) || ((object)b == null))
				return ((object)a == null) && ((object)b == null);
			return a.Equals(b);
		}
		public static bool operator !=(TVariableHolder a, TVariableHolder b)
		{
			return !(a == b);
		}
		#endregion
		
		#region ToBinaryStream/ParseBinaryStream
		/// <summary>
		/// Writes info first, then the variable; ParseBinaryStream depends on that order.
		/// </summary>
		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				varInfo.ToBinaryStream(writer);
				var.ToBinaryStream(writer);
			}
			catch (Exception)
			{
				throw ;
			}
		}
		/// <summary>
		/// Each nested UnPack fills a whole sub-object, and its own ParseBinaryStream sets that
		/// sub-object's Parsed status.
		/// </summary>
		public override void ParseBinaryStream(BinaryReader reader, Int32 count)
		{
			try
			{
				Globals.UnPack(reader, out this.varInfo);
				Globals.UnPack(reader, out this.var);
				Parsed = ParsedStatus.Complete;
			}
			catch (Exception)
			{
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}
		#endregion
	}


	/// <summary>
	/// Request with function id 230 on interface 25; its payload is only the serialized variable
	/// array.
	/// </summary>
	[Request]
	internal class PtVarCommit_Request : Brimeto.Types.Devices.DeviceRequest<PtVarCommit_Request>
	{
		#region Request Constructors

		public PtVarCommit_Request()
		{
			// Starting with an empty array lets a default-constructed request serialize an empty
			// list instead of throwing on a null field.
			this.variableList = new TArray<TVariable>();
		}
		public PtVarCommit_Request(TArray<TVariable> variableList)
		{
			this.variableList = variableList;
		}
		#endregion

		#region Function defintion

		private TArray<TVariable> variableList;
		/// <summary>
		/// The property type is TVariable[] while the field is TArray&lt;TVariable&gt;, so both
		/// accessors depend on conversions between the two types.
		/// </summary>
		public TVariable[] VariableList { get { return this.variableList; } set { this.variableList = value; } }

		new public const byte Id = 230;
		[DefaultValue(false)]
		public override bool IsInternal
		{
			get { return false; }
		}
		public override byte Func_Id
		{
			get { return Id; }
		}
		public override string Func_Name
		{
			get { return "PtVarCommit"; }
		}
		public override byte Func_InterfaceId
		{
			get { return 25; }
		}
		/// <summary>
		/// The value 2 is cast through UInt16 into TU16; all four function classes here return the
		/// same default timeout.
		/// </summary>
		public override TU16 DefaultTimeOut
		{
			get { return (TU16)(UInt16)2; }
		}
		#endregion

		#region ToBinaryStream/ParseBinaryStream
		/// <summary>
		/// The array's own ToBinaryStream writes the entire payload.
		/// </summary>
		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				variableList.ToBinaryStream(writer);
			}
			catch (Exception)
			{
				throw ;
			}					
		}
		/// <summary>
		/// The count argument is ignored, and UnPack decides how many bytes the array consumes.
		/// </summary>
		public override void ParseBinaryStream(BinaryReader reader, Int32 count)
		{
			try
			{
				Globals.UnPack(reader, out variableList);
				Parsed = ParsedStatus.Complete;
			}
			catch (Exception)
			{
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}
		#endregion
		
    }

	/// <summary>
	/// Response paired with request 230 through matching Func_Id, Func_Name and interface id; it
	/// carries no fields.
	/// </summary>
	[Response]
	internal class PtVarCommit_Response : Brimeto.Types.Devices.DeviceResponse<PtVarCommit_Response>
	{
		#region Response Constructors

		public PtVarCommit_Response()
		{
		}
		#endregion

		#region Function defintion

		new public const byte Id = 230;
		[DefaultValue(false)]
		public override bool IsInternal
		{
			get { return false; }
		}
		public override byte Func_Id
		{
			get { return Id; }
		}
		public override string Func_Name
		{
			get { return "PtVarCommit"; }
		}
		public override byte Func_InterfaceId
		{
			get { return 25; }
		}
		public override TU16 DefaultTimeOut
		{
			get { return (TU16)(UInt16)2; }
		}
		#endregion

		#region ToBinaryStream/ParseBinaryStream
		/// <summary>
		/// Writes nothing, because the response has no payload.
		/// </summary>
		public override void ToBinaryStream(BinaryWriter writer)
		{
		}
		/// <summary>
		/// Reads nothing from the reader and ignores count, so this always sets Parsed to Complete.
		/// </summary>
		public override void ParseBinaryStream(BinaryReader reader, Int32 count)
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
		#endregion
		
    }

	/// <summary>
	/// Same layout and behaviour as PtVarCommit_Request, but with function id 231 and its own
	/// function name.
	/// </summary>
	[Request]
	internal class TVarCommit_Request : Brimeto.Types.Devices.DeviceRequest<TVarCommit_Request>
	{
		#region Request Constructors

		public TVarCommit_Request()
		{
			// An empty default array keeps ToBinaryStream from throwing on a newly created
			// request.
			this.variableList = new TArray<TVariable>();
		}
		public TVarCommit_Request(TArray<TVariable> variableList)
		{
			this.variableList = variableList;
		}
		#endregion

		#region Function defintion

		private TArray<TVariable> variableList;
		/// <summary>
		/// As in the other request, the accessors rely on conversions between TVariable[] and
		/// TArray&lt;TVariable&gt;.
		/// </summary>
		public TVariable[] VariableList { get { return this.variableList; } set { this.variableList = value; } }

		new public const byte Id = 231;
		[DefaultValue(false)]
		public override bool IsInternal
		{
			get { return false; }
		}
		public override byte Func_Id
		{
			get { return Id; }
		}
		public override string Func_Name
		{
			get { return "TVarCommit"; }
		}
		public override byte Func_InterfaceId
		{
			get { return 25; }
		}
		public override TU16 DefaultTimeOut
		{
			get { return (TU16)(UInt16)2; }
		}
		#endregion

		#region ToBinaryStream/ParseBinaryStream
		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				variableList.ToBinaryStream(writer);
			}
			catch (Exception)
			{
				throw ;
			}					
		}
		/// <summary>
		/// Only the variable array is read; the count argument is not used.
		/// </summary>
		public override void ParseBinaryStream(BinaryReader reader, Int32 count)
		{
			try
			{
				Globals.UnPack(reader, out variableList);
				Parsed = ParsedStatus.Complete;
			}
			catch (Exception)
			{
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}
		#endregion
		
    }

	/// <summary>
	/// Response paired with request 231; it has no fields and an empty serialized form.
	/// </summary>
	[Response]
	internal class TVarCommit_Response : Brimeto.Types.Devices.DeviceResponse<TVarCommit_Response>
	{
		#region Response Constructors

		public TVarCommit_Response()
		{
		}
		#endregion

		#region Function defintion

		new public const byte Id = 231;
		[DefaultValue(false)]
		public override bool IsInternal
		{
			get { return false; }
		}
		public override byte Func_Id
		{
			get { return Id; }
		}
		public override string Func_Name
		{
			get { return "TVarCommit"; }
		}
		public override byte Func_InterfaceId
		{
			get { return 25; }
		}
		public override TU16 DefaultTimeOut
		{
			get { return (TU16)(UInt16)2; }
		}
		#endregion

		#region ToBinaryStream/ParseBinaryStream
		public override void ToBinaryStream(BinaryWriter writer)
		{
		}
		/// <summary>
		/// Reads no bytes, so any response body left in the reader is not consumed here.
		/// </summary>
		public override void ParseBinaryStream(BinaryReader reader, Int32 count)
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
		#endregion
		
    }

}
