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
	/// UnregisterClientFromSupervisor_Request - Request for UnregisterClientFromSupervisor
	/// Unregister this client from the supervisor
	/// </summary>

	[Request]
	class UnregisterClientFromSupervisor_Request : DeviceRequest<UnregisterClientFromSupervisor_Request>
	{
		/* Message Id */
		public const byte Id = 10;

		/* Message Info */
    [DefaultValue(false)]
    public override bool IsInternal{get {return false;}}
    public override byte Func_Id { get { return Id; } }
    public override string Func_Name{get {return "UnregisterClientFromSupervisor";}}
    public override byte Func_InterfaceId {get {return 255;}}
    public override TU16 DefaultTimeOut {get {return 3;}}

		/* Serialization */
    public override void ToBinaryStream(BinaryWriter writer)
		{
			  // Since there is no payload, there is nothing to serialize...
		}
    public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				// With no payload, parsing only marks the message Complete and leaves the stream
				// untouched.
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
