using System;
using System.IO;
using System.ComponentModel; // defaultvalue
using Brimeto.Core.CommonTypes; // for tsyncTime
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.Variables
{
	#region PVarGetIdList
	/// <summary>This call will return a list of variable ids that are currently stored in persistent memory.</summary>
	/// <exception cref="Brimeto.Types.BrimetoException">An error occured while attempting to retreive Message</exception>
	/// <category>Variables</category>
	[Request] 
	internal class PVarGetIdList_Request : DeviceRequest<PVarGetIdList_Request>
	{
		TU16 category;

		/// <summary>
		/// A request and its response carry the same function id, which lets a reply be paired with
		/// the call that caused it. Every call in this file also shares interface id 0x19.
		/// </summary>
		public const byte Id = 0xE9;

		/// <summary>Contructor provided so implicit default contructor can be avoided.</summary>
		public PVarGetIdList_Request ()
		{
			category = new TU16();
		}	
		public PVarGetIdList_Request (TU16 category)
		{
			this.category = category;
		}
		public TU16 Category
		{
			get { return category; }
			set { category = value; }
		}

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
			get { return "PVarGetIdList"; }
		}
		public override byte Func_InterfaceId
		{
			get { return 0x19; }
		}
		// optional
		public override TU16 DefaultTimeOut
		{
			// Default timeout, in the TU16 units the caller uses. Every call in this file uses 2.
			get { return 2; }
		}

		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{

				category.ToBinaryStream(writer);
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
				// The count argument is not consulted; exactly one category value is read.
				reader.UnPack(out category);
        
				Parsed = ParsedStatus.Complete;
			}
			catch (Exception)
			{
				// The status is set to Failed before rethrowing, so callers that catch the
				// exception can still see that the message is unusable.
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}	
	/// <summary>This call will return a list of variable ids that are currently stored in persistent memory.</summary>
	/// <exception cref="Brimeto.Types.BrimetoException">An error occured while attempting to retreive Message</exception>
	/// <category>Variables</category>
	[Response] 
	internal class PVarGetIdList_Response : DeviceResponse<PVarGetIdList_Response>
	{
		TArray<TU16> variableIds;
		
		/// <summary>
		/// This must equal the request's Id, 0xE9, so the reply matches its call.
		/// </summary>
		public const byte Id = 0xE9;
		
		/// <summary>/// Contructor provided so implicit default contructor can be avoided./// </summary>/// 
		public PVarGetIdList_Response ()
		{
			variableIds = new TArray<TU16>();
		}
		public PVarGetIdList_Response (TArray<TU16> variableIds)
		{
			this.variableIds = variableIds;
		}	
		public TU16[] VariableIds
		{
			// The TArray is returned as a plain TU16 array, and the setter converts an array back
			// the other way.
			get { return variableIds; }
			set { variableIds = value; }
		}
		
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
			get { return "PVarGetIdList"; }
		}
		public override byte Func_InterfaceId
		{
			get { return 0x19; }
		}
		// optional
		public override TU16 DefaultTimeOut
		{
			get { return 2; }
		}
		
		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{

				variableIds.ToBinaryStream(writer);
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
				// The array's own encoding decides how many ids are read. An empty list unpacks to
				// an empty array.
				reader.UnPack(out variableIds);
        
				Parsed = ParsedStatus.Complete;
			}
			catch (Exception)
			{
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}
	#endregion
	#region PVarGet
	/// <summary>This call retrieves a persistant variable.</summary>
	/// <exception cref="Brimeto.Types.BrimetoException">An error occured while attempting to retreive Message</exception>
	/// <category>Variables</category>
	[Request] 
	internal class PVarGet_Request : DeviceRequest<PVarGet_Request>
	{
		TU16 variableId;

		/// <summary>
		/// This must equal PVarGet_Response.Id, 0xEA, so the reply matches its call.
		/// </summary>
		public const byte Id = 0xEA;

		/// <summary>Contructor provided so implicit default contructor can be avoided.</summary>
		public PVarGet_Request ()
		{
			variableId = new TU16();
		}	
		public PVarGet_Request (TU16 variableId)
		{
			this.variableId = variableId;
		}
		public TU16 VariableId
		{
			get { return variableId; }
			set { variableId = value; }
		}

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
			get { return "PVarGet"; }
		}
		public override byte Func_InterfaceId
		{
			get { return 0x19; }
		}
		// optional
		public override TU16 DefaultTimeOut
		{
			get { return 2; }
		}

		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{

				variableId.ToBinaryStream(writer);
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
				reader.UnPack(out variableId);
        
				Parsed = ParsedStatus.Complete;
			}
			catch (Exception)
			{
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}	
	/// <summary>This call retrieves a persistant variable.</summary>
	/// <exception cref="Brimeto.Types.BrimetoException">An error occured while attempting to retreive Message</exception>
	/// <category>Variables</category>
	[Response] 
	internal class PVarGet_Response : DeviceResponse<PVarGet_Response>
	{
		TSyncTime storeTime;
		TU16 category;
		TVariable variable;
		
		public const byte Id = 0xEA;
		
		/// <summary>/// Contructor provided so implicit default contructor can be avoided./// </summary>/// 
		public PVarGet_Response ()
		{
			storeTime = new TSyncTime();
			category = new TU16();
			variable = new TVariable();
		}
		public PVarGet_Response (TSyncTime storeTime, TU16 category, TVariable variable)
		{
			this.storeTime = storeTime;
			this.category = category;
			this.variable = variable;
		}	
		public TSyncTime StoreTime
		{
			get { return storeTime; }
			set { storeTime = value; }
		}
		public TU16 Category
		{
			get { return category; }
			set { category = value; }
		}
		public TVariable Variable
		{
			get { return variable; }
			set { variable = value; }
		}
		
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
			get { return "PVarGet"; }
		}
		public override byte Func_InterfaceId
		{
			get { return 0x19; }
		}
		// optional
		public override TU16 DefaultTimeOut
		{
			get { return 2; }
		}
	}
	#endregion
	#region PVarClear
	/// <summary>This command clears a list of variables stored in persistent memory devoid of committing the set as the current tag stored in persistent memory.</summary>
	/// <exception cref="Brimeto.Types.BrimetoException">An error occured while attempting to retreive Message</exception>
	/// <category>Variables</category>
	[Request] 
	internal class PVarClear_Request : DeviceRequest<PVarClear_Request>
	{
		TArray<TU16> variableIdList;

		/// <summary>
		/// This must equal PVarClear_Response.Id, 0xEB.
		/// </summary>
		public const byte Id = 0xEB;

		/// <summary>Contructor provided so implicit default contructor can be avoided.</summary>
		public PVarClear_Request ()
		{
			variableIdList = new TArray<TU16>();
		}	
		public PVarClear_Request (TArray<TU16> variableIdList)
		{
			this.variableIdList = variableIdList;
		}
		public TU16[] VariableIdList
		{
			get { return variableIdList; }
			set { variableIdList = value; }
		}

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
			get { return "PVarClear"; }
		}
		public override byte Func_InterfaceId
		{
			get { return 0x19; }
		}
		// optional
		public override TU16 DefaultTimeOut
		{
			get { return 2; }
		}

		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{

				// The list is written with its array encoding, so an empty list is still sent as a
				// valid payload.
				variableIdList.ToBinaryStream(writer);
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
				reader.UnPack(out variableIdList);
        
				Parsed = ParsedStatus.Complete;
			}
			catch (Exception)
			{
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}	
	/// <summary>This command clears a list of variables stored in persistent memory devoid of committing the set as the current tag stored in persistent memory.</summary>
	/// <exception cref="Brimeto.Types.BrimetoException">An error occured while attempting to retreive Message</exception>
	/// <category>Variables</category>
	[Response] 
	internal class PVarClear_Response : DeviceResponse<PVarClear_Response>
	{

		public const byte Id = 0xEB;
		
		/// <summary>/// Contructor provided so implicit default contructor can be avoided./// </summary>/// 
		public PVarClear_Response ()
		{

		}
		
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
			get { return "PVarClear"; }
		}
		public override byte Func_InterfaceId
		{
			get { return 0x19; }
		}
		// optional
		public override TU16 DefaultTimeOut
		{
			get { return 2; }
		}
		
		/// <summary>
		/// This reply has no payload, so nothing is written.
		/// </summary>
		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{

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

				// Nothing is read; an empty reply counts as fully parsed.
				Parsed = ParsedStatus.Complete;
			}
			catch (Exception)
			{
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}
	#endregion
	#region PVarStore
	/// <summary>This call stores a list of persistent variables in persistent memory devoid of committing the set as the current tag stored in persistent memory.</summary>
	/// <exception cref="Brimeto.Types.BrimetoException">An error occured while attempting to retreive Message</exception>
	/// <category>Variables</category>
	[Request] 
	internal class PVarStore_Request : DeviceRequest<PVarStore_Request>
	{
		TArray<TVariable> variableList;

		/// <summary>
		/// This must equal PVarStore_Response.Id, 0xEC.
		/// </summary>
		public const byte Id = 0xEC;

		/// <summary>Contructor provided so implicit default contructor can be avoided.</summary>
		public PVarStore_Request ()
		{
			variableList = new TArray<TVariable>();
		}	
		public PVarStore_Request (TArray<TVariable> variableList)
		{
			this.variableList = variableList;
		}
		public TVariable[] VariableList
		{
			get { return variableList; }
			set { variableList = value; }
		}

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
			get { return "PVarStore"; }
		}
		public override byte Func_InterfaceId
		{
			get { return 0x19; }
		}
		// optional
		public override TU16 DefaultTimeOut
		{
			get { return 2; }
		}

		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{

				// Each variable is written through its own ToBinaryStream in list order, so the
				// receiver reads them back in that same order.
				variableList.ToBinaryStream(writer);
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
				// The array's own encoding decides how many variables are read.
				reader.UnPack(out variableList);
        
				Parsed = ParsedStatus.Complete;
			}
			catch (Exception)
			{
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}	
	/// <summary>This call stores a list of persistent variables in persistent memory devoid of committing the set as the current tag stored in persistent memory.</summary>
	/// <exception cref="Brimeto.Types.BrimetoException">An error occured while attempting to retreive Message</exception>
	/// <category>Variables</category>
	[Response] 
	internal class PVarStore_Response : DeviceResponse<PVarStore_Response>
	{

		public const byte Id = 0xEC;
		
		/// <summary>/// Contructor provided so implicit default contructor can be avoided./// </summary>/// 
		public PVarStore_Response ()
		{

		}
		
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
			get { return "PVarStore"; }
		}
		public override byte Func_InterfaceId
		{
			get { return 0x19; }
		}
		// optional
		public override TU16 DefaultTimeOut
		{
			get { return 2; }
		}
		
		/// <summary>
		/// This reply has no payload, so nothing is written.
		/// </summary>
		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{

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

				// Nothing is read; an empty reply counts as fully parsed.
				Parsed = ParsedStatus.Complete;
			}
			catch (Exception)
			{
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}
	#endregion
	// TVARs
	#region TVarGetIdList
	/// <summary>This call will return a list of variable ids that are currently stored in the station&apos;s memory database.</summary>
	/// <exception cref="Brimeto.Types.BrimetoException">An error occured while attempting to retreive Message</exception>
	/// <category>Variables</category>
	[Request] 
	internal class TVarGetIdList_Request : DeviceRequest<TVarGetIdList_Request>
	{
		TU16 category;

		/// <summary>
		/// This must equal TVarGetIdList_Response.Id, 0xED.
		/// </summary>
		public const byte Id = 0xED;

		/// <summary>Contructor provided so implicit default contructor can be avoided.</summary>
		public TVarGetIdList_Request ()
		{
			category = new TU16();
		}	
		public TVarGetIdList_Request (TU16 category)
		{
			this.category = category;
		}
		public TU16 Category
		{
			get { return category; }
			set { category = value; }
		}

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
			get { return "TVarGetIdList"; }
		}
		public override byte Func_InterfaceId
		{
			get { return 0x19; }
		}
		// optional
		public override TU16 DefaultTimeOut
		{
			get { return 2; }
		}

		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{

				category.ToBinaryStream(writer);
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
				reader.UnPack(out category);
        
				Parsed = ParsedStatus.Complete;
			}
			catch (Exception)
			{
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}	
	/// <summary>This call will return a list of variable ids that are currently stored in the station&apos;s memory database.</summary>
	/// <exception cref="Brimeto.Types.BrimetoException">An error occured while attempting to retreive Message</exception>
	/// <category>Variables</category>
	[Response] 
	internal class TVarGetIdList_Response : DeviceResponse<TVarGetIdList_Response>
	{
		TArray<TU16> variableIds;
		
		public const byte Id = 0xED;
		
		/// <summary>/// Contructor provided so implicit default contructor can be avoided./// </summary>/// 
		public TVarGetIdList_Response ()
		{
			variableIds = new TArray<TU16>();
		}
		public TVarGetIdList_Response (TArray<TU16> variableIds)
		{
			this.variableIds = variableIds;
		}	
		public TU16[] VariableIds
		{
			get { return variableIds; }
			set { variableIds = value; }
		}
		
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
			get { return "TVarGetIdList"; }
		}
		public override byte Func_InterfaceId
		{
			get { return 0x19; }
		}
		// optional
		public override TU16 DefaultTimeOut
		{
			get { return 2; }
		}
		
		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{

				variableIds.ToBinaryStream(writer);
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
				// The array's own encoding decides how many ids are read. An empty list unpacks to
				// an empty array.
				reader.UnPack(out variableIds);
        
				Parsed = ParsedStatus.Complete;
			}
			catch (Exception)
			{
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}
	#endregion
	#region PtVarClearCommit
	/// <summary>This command clears a list of persistent variables stored in persistent memory and committs the set as the new current tag set in persistent memory.</summary>
	/// <exception cref="Brimeto.Types.BrimetoException">An error occured while attempting to retreive Message</exception>
	/// <category>Variables</category>
	[Request] 
	internal class PtVarClearCommit_Request : DeviceRequest<PtVarClearCommit_Request>
	{
		TArray<TU16> variableIdList;

		/// <summary>
		/// This must equal PtVarClearCommit_Response.Id, 0xEE.
		/// </summary>
		public const byte Id = 0xEE;

		/// <summary>Contructor provided so implicit default contructor can be avoided.</summary>
		public PtVarClearCommit_Request ()
		{
			variableIdList = new TArray<TU16>();
		}	
		public PtVarClearCommit_Request (TArray<TU16> variableIdList)
		{
			this.variableIdList = variableIdList;
		}
		public TU16[] VariableIdList
		{
			get { return variableIdList; }
			set { variableIdList = value; }
		}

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
			get { return "PtVarClearCommit"; }
		}
		public override byte Func_InterfaceId
		{
			get { return 0x19; }
		}
		// optional
		public override TU16 DefaultTimeOut
		{
			get { return 2; }
		}

		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{

				variableIdList.ToBinaryStream(writer);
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
				reader.UnPack(out variableIdList);
        
				Parsed = ParsedStatus.Complete;
			}
			catch (Exception)
			{
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}	
	/// <summary>This command clears a list of persistent variables stored in persistent memory and committs the set as the new current tag set in persistent memory.</summary>
	/// <exception cref="Brimeto.Types.BrimetoException">An error occured while attempting to retreive Message</exception>
	/// <category>Variables</category>
	[Response] 
	internal class PtVarClearCommit_Response : DeviceResponse<PtVarClearCommit_Response>
	{

		public const byte Id = 0xEE;
		
		/// <summary>/// Contructor provided so implicit default contructor can be avoided./// </summary>/// 
		public PtVarClearCommit_Response ()
		{

		}
		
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
			get { return "PtVarClearCommit"; }
		}
		public override byte Func_InterfaceId
		{
			get { return 0x19; }
		}
		// optional
		public override TU16 DefaultTimeOut
		{
			get { return 2; }
		}
		
		/// <summary>
		/// This reply has no payload, so nothing is written.
		/// </summary>
		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{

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

				// Nothing is read; an empty reply counts as fully parsed.
				Parsed = ParsedStatus.Complete;
			}
			catch (Exception)
			{
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}
	#endregion
	#region TVarGet
	/// <summary>This call retrieves a variable from station memory.</summary>
	/// <exception cref="Brimeto.Types.BrimetoException">An error occured while attempting to retreive Message</exception>
	/// <category>Variables</category>
	[Request] 
	internal class TVarGet_Request : DeviceRequest<TVarGet_Request>
	{
		TU16 variableId;

		/// <summary>
		/// This must equal TVarGet_Response.Id, 0xEF.
		/// </summary>
		public const byte Id = 0xEF;

		/// <summary>Contructor provided so implicit default contructor can be avoided.</summary>
		public TVarGet_Request ()
		{
			variableId = new TU16();
		}	
		public TVarGet_Request (TU16 variableId)
		{
			this.variableId = variableId;
		}
		public TU16 VariableId
		{
			get { return variableId; }
			set { variableId = value; }
		}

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
			get { return "TVarGet"; }
		}
		public override byte Func_InterfaceId
		{
			get { return 0x19; }
		}
		// optional
		public override TU16 DefaultTimeOut
		{
			get { return 2; }
		}

		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{

				variableId.ToBinaryStream(writer);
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
				reader.UnPack(out variableId);
        
				Parsed = ParsedStatus.Complete;
			}
			catch (Exception)
			{
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}	
	/// <summary>This call retrieves a variable from station memory.</summary>
	/// <exception cref="Brimeto.Types.BrimetoException">An error occured while attempting to retreive Message</exception>
	/// <category>Variables</category>
	[Response] 
	internal class TVarGet_Response : DeviceResponse<TVarGet_Response>
	{
		TSyncTime storeTime;
		TU16 category;
		TVariable variable;
		
		public const byte Id = 0xEF;
		
		/// <summary>/// Contructor provided so implicit default contructor can be avoided./// </summary>/// 
		public TVarGet_Response ()
		{
			storeTime = new TSyncTime();
			category = new TU16();
			variable = new TVariable();
		}
		public TVarGet_Response (TSyncTime storeTime, TU16 category, TVariable variable)
		{
			this.storeTime = storeTime;
			this.category = category;
			this.variable = variable;
		}	
		public TSyncTime StoreTime
		{
			get { return storeTime; }
			set { storeTime = value; }
		}
		public TU16 Category
		{
			get { return category; }
			set { category = value; }
		}
		public TVariable Variable
		{
			get { return variable; }
			set { variable = value; }
		}
		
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
			get { return "TVarGet"; }
		}
		public override byte Func_InterfaceId
		{
			get { return 0x19; }
		}
		// optional
		public override TU16 DefaultTimeOut
		{
			get { return 2; }
		}
		
		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{

				// The write order here is the wire layout the parse below expects. Store time goes
				// first, then category, then the variable payload.
				storeTime.ToBinaryStream(writer);

				category.ToBinaryStream(writer);

				variable.ToBinaryStream(writer);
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
				// Fields are read in the same order ToBinaryStream writes them: store time,
				// category, then variable. Reordering either method alone shifts every later
				// field, so change both together.
				reader.UnPack(out storeTime);
        
				reader.UnPack(out category);
        
				reader.UnPack(out variable);
        
				// Parsed is only marked Complete once all three fields have unpacked. A failure
				// partway leaves earlier fields filled, but the status becomes Failed.
				Parsed = ParsedStatus.Complete;
			}
			catch (Exception)
			{
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}
	#endregion
	// Variables

	#region TestVar1
	/// <summary>Defines the command bytes and payload parameters for var 1</summary>
	/// <category>Variables</category>
	[Variable] 
	internal class TestVar1 : VariableType
	{
		TU32 value;

		/// <summary>
		/// This id and the category below identify the variable on the device. Two variable types
		/// must not share an id.
		/// </summary>
		public const ushort VariableId = 0x1901;

		/// <summary>Creates a Tst 1 TVar</summary>
		public TestVar1 ()
		{
			// With no argument the variable starts at 42, so a fresh instance is never left unset.
			value = new TU32(42U);
		}
		
		/// <summary>Creates a Tst 1 TVar</summary>
		public TestVar1 (TU32 value)
		{
			this.value = value;
		}

		public TU32 Value
		{
			get { return value; }
			set { this.value = value; }
		}

		public override UInt16 Variable_Id
		{
			get { return VariableId; }
		}
		public override UInt16 Category
		{
			get
			{
				// Category 0x20 is what a category filter in an id list request would match for
				// this variable.
				return 0x20;
			}
		}
		public override byte Func_InterfaceId
		{
			get
			{
				return 0x19;
			}
		}
		/// <summary>
		/// Get the hash code to help distinguish different objects in hash tables faster
		/// </summary>
		public override int GetHashCode ()
		{
			// Every instance returns the same hash, so two values that Equals treats as equal
			// always hash alike. The cost is that all instances share one hash bucket.
			return 0;
		}
		/// <summary>
		/// returns true or false depending on whether this object equals another object
		/// </summary>
		public override bool Equals (object obj)
		{
			if (obj == null)
			{
				return false;
			}
			// Only an exact TestVar1 is compared by value. Any other type, including a subclass,
			// falls back to the base comparison.
			if (obj.GetType () != typeof (TestVar1))
			{
				return base.Equals (obj);
			}
			TestVar1 compareTo = (TestVar1) obj;
			// Equality rests on the single stored value alone. Id, category and interface are
			// constants, so they are the same for every instance.
			if (!value.Equals (compareTo.value))
			{
				return false;
			}
      
			return true;
		}

		/// <summary>
		/// Equals operator overload
		/// </summary>
		public static bool operator == (TestVar1 a, TestVar1 b)
		{
			// Both sides are cast to object so that == compares references here and does not call
			// this operator again. Two nulls are equal, and exactly one null is not.
			if ((object) a == null || (object) b == null)
			{
				return (object) a == (object) b;
			}
			return a.Equals (b);
		}
    
		/// <summary>
		/// Not equals operator overload
		/// </summary>
		public static bool operator != (TestVar1 a, TestVar1 b)
		{
			return !(a == b);
		}
    
		/// <summary>
		/// Converts a TestVar1 to a binary stream using the binary writer provided
		/// </summary>
		public override void ToBinaryStream (BinaryWriter writer)
		{
			try
			{
				value.ToBinaryStream (writer);
			}
			catch (Exception)
			{
				throw;
			}
		}
    
		/// <summary>
		/// Parses the binary stream provided by the binary reader, expecting count number of parameters, 
		/// and then sets the Parsed parameter inherited by this kind of message.
		/// </summary>
		public override void ParseBinaryStream (BinaryReader reader, int count)
		{
			try
			{
				// The count argument is not consulted; exactly one TU32 is read.
				reader.UnPack (out value);
        
				Parsed = ParsedStatus.Complete;
			}
			catch (Exception)
			{
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}
	#endregion
	#region TestVar2
	/// <summary>Defines the command bytes and payload parameters for var 2</summary>
	/// <category>Variables</category>
	[Variable] 
	internal class TestVar2 : VariableType
	{
		TU32 value;

		/// <summary>
		/// This id and the category below identify the variable on the device. Two variable types
		/// must not share an id.
		/// </summary>
		public const ushort VariableId = 0x1902;

		/// <summary>Creates a Tst 2 TVar</summary>
		public TestVar2 ()
		{
			// With no argument the variable starts at 84, so a fresh instance is never left unset.
			value = new TU32(84U);
		}
		
		/// <summary>Creates a Tst 2 TVar</summary>
		public TestVar2 (TU32 value)
		{
			this.value = value;
		}

		public TU32 Value
		{
			get { return value; }
			set { this.value = value; }
		}

		public override UInt16 Variable_Id
		{
			get { return VariableId; }
		}
		public override UInt16 Category
		{
			get
			{
				// Category 0x20 is what a category filter in an id list request would match for
				// this variable.
				return 0x20;
			}
		}
		public override byte Func_InterfaceId
		{
			get
			{
				return 0x19;
			}
		}
		/// <summary>
		/// Get the hash code to help distinguish different objects in hash tables faster
		/// </summary>
		public override int GetHashCode ()
		{
			// Every instance returns the same hash, so two values that Equals treats as equal
			// always hash alike. The cost is that all instances share one hash bucket.
			return 0;
		}
		/// <summary>
		/// returns true or false depending on whether this object equals another object
		/// </summary>
		public override bool Equals (object obj)
		{
			if (obj == null)
			{
				return false;
			}
			// Only an exact TestVar2 is compared by value. Any other type, including a subclass,
			// falls back to the base comparison.
			if (obj.GetType () != typeof (TestVar2))
			{
				return base.Equals (obj);
			}
			TestVar2 compareTo = (TestVar2) obj;
			// Equality rests on the single stored value alone. Id, category and interface are
			// constants, so they are the same for every instance.
			if (!value.Equals (compareTo.value))
			{
				return false;
			}
      
			return true;
		}

		/// <summary>
		/// Equals operator overload
		/// </summary>
		public static bool operator == (TestVar2 a, TestVar2 b)
		{
			// Both sides are cast to object so that == compares references and does not recurse
			// into this operator. Two nulls are equal, and exactly one null is not.
			if ((object) a == null || (object) b == null)
			{
				return (object) a == (object) b;
			}
			return a.Equals (b);
		}
    
		/// <summary>
		/// Not equals operator overload
		/// </summary>
		public static bool operator != (TestVar2 a, TestVar2 b)
		{
			return !(a == b);
		}
    
		/// <summary>
		/// Converts a TestVar2 to a binary stream using the binary writer provided
		/// </summary>
		public override void ToBinaryStream (BinaryWriter writer)
		{
			try
			{
				value.ToBinaryStream (writer);
			}
			catch (Exception)
			{
				throw;
			}
		}
    
		/// <summary>
		/// Parses the binary stream provided by the binary reader, expecting count number of parameters, 
		/// and then sets the Parsed parameter inherited by this kind of message.
		/// </summary>
		public override void ParseBinaryStream (BinaryReader reader, int count)
		{
			try
			{
				// The count argument is not consulted; exactly one TU32 is read.
				reader.UnPack (out value);
        
				Parsed = ParsedStatus.Complete;
			}
			catch (Exception)
			{
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}
	#endregion
}
