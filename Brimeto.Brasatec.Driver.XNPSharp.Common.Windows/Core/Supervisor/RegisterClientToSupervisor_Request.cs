/*
 * Defines the RegisterClientToSupervisor request, which carries one client name as a TStringA and
 * converts it to and from a binary stream. Unlike the GetClientInfo and TrafficLog requests, it
 * reports IsInternal as true. ToBinaryStream writes only the name. ParseBinaryStream reads the
 * name back with Globals.UnPack, marks Parsed Complete on success, and marks it Failed before
 * rethrowing on error.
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
	/// RegisterClientToSupervisor_Request - Request for RegisterClientToSupervisor
	/// Notification of a new client registering with the Supervisor
	/// </summary>

	[Request]
	class RegisterClientToSupervisor_Request : DeviceRequest<RegisterClientToSupervisor_Request>
	{
		/* Parameters */
		private TStringA clientName;
		public RegisterClientToSupervisor_Request()
		{
			// A fresh TStringA keeps ToBinaryStream from dereferencing null when no name was
			// given.
			clientName = new TStringA();
		}
		public RegisterClientToSupervisor_Request(TStringA clientName )
		{
			this.clientName = clientName;
		}
		/* Message Id */
		public const byte Id = 9;

		/* Properties */
    public TStringA ClientName
		{
			get { return clientName; }
			set { clientName = value; }
		}
		/* Message Info */
    [DefaultValue(false)]
    public override bool IsInternal{get {return true;}}
    public override byte Func_Id { get { return Id; } }
    public override string Func_Name{get {return "RegisterClientToSupervisor";}}
    public override byte Func_InterfaceId {get {return 255;}}
    public override TU16 DefaultTimeOut {get {return 3;}}

		/* Serialization */
    public override void ToBinaryStream(BinaryWriter writer)
    {
		  try
		  {
			  clientName.ToBinaryStream(writer);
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
				// The whole payload is this one string, so reading it completes the parse.
				Globals.UnPack<TStringA>( reader, out clientName);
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
