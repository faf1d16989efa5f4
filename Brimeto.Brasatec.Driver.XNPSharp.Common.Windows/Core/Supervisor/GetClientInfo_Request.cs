/*
 * Builds the GetClientInfo request, whose only payload is a client address held as a TU16. The
 * default constructor supplies a new TU16, so an unset request still has an address to write.
 * ToBinaryStream writes that address, and ParseBinaryStream reads it back and records success or
 * failure in Parsed.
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
	/// GetClientInfo_Request - Request for GetClientInfo
	/// Returns information on every client known by the Supervisor (or for a specific client)
	/// </summary>

	[Request]
	class GetClientInfo_Request : DeviceRequest<GetClientInfo_Request>
	{
		/* Parameters */
		private TU16 clientAddress;
		public GetClientInfo_Request()
		{
			// Without this new TU16, ToBinaryStream would dereference a null field on a request
			// built with no arguments.
			clientAddress = new TU16();
		}
		public GetClientInfo_Request(TU16 clientAddress )
		{
			this.clientAddress = clientAddress;
		}
		/* Message Id */
		public const byte Id = 11;

		/* Properties */
    public TU16 ClientAddress
		{
			get { return clientAddress; }
			set { clientAddress = value; }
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
			  clientAddress.ToBinaryStream(writer);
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
				Globals.UnPack<TU16>( reader, out clientAddress);
				// Parsed becomes Complete only after the address has been read. If UnPack throws,
				// the catch marks the message Failed and rethrows with the original stack trace.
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
