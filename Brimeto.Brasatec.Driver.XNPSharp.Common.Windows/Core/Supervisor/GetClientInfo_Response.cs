/*
 * Holds the GetClientInfo reply, a TArray of ClientInfo records, and moves it to and from a binary
 * stream. Callers see it as a ClientInfo array through the Clients property, while serialization
 * and parsing work on the TArray field directly. ParseBinaryStream replaces the whole field and
 * then sets Parsed to Complete, or to Failed before rethrowing.
 */
using System;
using Brimeto.Core.SupervisorDiagnostic;
using Brimeto.Core.CommonTypes;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;
using System.ComponentModel;


namespace Brimeto.Core.Supervisor
{
	/// <summary>
	/// GetClientInfo_Response - Response for GetClientInfo
	/// Returns information on every client known by the Supervisor (or for a specific client)
	/// </summary>

	[Response]
	class GetClientInfo_Response : DeviceResponse<GetClientInfo_Response>
	{
		/* Parameters */
		private TArray<ClientInfo> clients;
		public GetClientInfo_Response()
		{
			clients = new TArray<ClientInfo>();
		}
		public GetClientInfo_Response(TArray<ClientInfo> clients )
		{
			// Stores the given TArray instance itself as the payload.
			this.clients = clients;
		}
		/* Message Id */
		public const byte Id = 11;

		/* Properties */
    public ClientInfo [] Clients
		{
			// Both accessors rely on explicit conversions between TArray<ClientInfo> and
			// ClientInfo[]. The bytes on the wire are whatever TArray.ToBinaryStream writes.
			get { return (ClientInfo[])clients; }
			set { clients = (TArray<ClientInfo>)value; }
		}
		/* Message Info */
    [DefaultValue(false)]
    public override bool IsInternal{get {return false;}}
    public override byte Func_Id { get { return Id; } }
    public override string Func_Name{get {return "GetClientInfo";}}
    public override byte Func_InterfaceId {get {return 255;}}
    public override TU16 DefaultTimeOut {get {return 3;}}

		/* Serialization */
    public override void ToBinaryStream(BinaryWriter writer)
    {
		  try
		  {
			  clients.ToBinaryStream(writer);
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
				Globals.UnPack<TArray<ClientInfo>>( reader, out clients);
				Parsed = ParsedStatus.Complete;
			}
			catch (Exception)
			{
				Parsed = ParsedStatus.Failed;
        		throw;
			}
		}
	}
} // namespace 
