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
	/// UnregisterClientFromDevice_Response - Response for UnregisterClientFromDevice
	/// Unregister this client from every device that it asked for traffic log
	/// or connection status notifications from
	/// </summary>

	[Response]
	class UnregisterClientFromDevice_Response : DeviceResponse<UnregisterClientFromDevice_Response>
	{
		/* Message Id */
		public const byte Id = 6;

		/* Message Info */
    [DefaultValue(false)]
    public override bool IsInternal{get {return false;}}
    /// <summary>
    /// Id 6 and this name must match UnregisterClientFromDevice_Request, including its timeout of
    /// 4.
    /// </summary>
    public override byte Func_Id { get { return Id; } }
    public override string Func_Name{get {return "UnregisterClientFromDevice";}}
    public override byte Func_InterfaceId {get {return 255;}}
    public override TU16 DefaultTimeOut {get {return 4;}}

		/* Serialization */
    public override void ToBinaryStream(BinaryWriter writer)
		{
			  // Since there is no payload, there is nothing to serialize...
		}
    public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				// The reply has no payload, so parsing only marks the message Complete and reads
				// nothing.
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
