/*
 * Represents the reply to RegisterClientToSupervisor, whose payload is one supervisor serial held
 * as a TU32. It shares message Id 9, the function name and an IsInternal value of true with the
 * matching request class. ToBinaryStream writes the serial. ParseBinaryStream reads it back and
 * sets Parsed to Complete only after the read succeeds.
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
	/// RegisterClientToSupervisor_Response - Response for RegisterClientToSupervisor
	/// Notification of a new client registering with the Supervisor
	/// </summary>

	[Response]
	class RegisterClientToSupervisor_Response : DeviceResponse<RegisterClientToSupervisor_Response>
	{
		/* Parameters */
		private TU32 supervisorSerial;
		public RegisterClientToSupervisor_Response()
		{
			// A new TU32 gives a default-built response a serial to write.
			supervisorSerial = new TU32();
		}
		public RegisterClientToSupervisor_Response(TU32 supervisorSerial )
		{
			this.supervisorSerial = supervisorSerial;
		}
		/* Message Id */
		public const byte Id = 9;

		/* Properties */
    public TU32 SupervisorSerial
		{
			get { return supervisorSerial; }
			set { supervisorSerial = value; }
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
			  supervisorSerial.ToBinaryStream(writer);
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
				// Any exception from UnPack is caught only to set Parsed to Failed. It is then
				// rethrown with its original stack trace, so callers still see the failure.
				Globals.UnPack<TU32>( reader, out supervisorSerial);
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
