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
	/// TraceSettings_Response - Response for TraceSettings
	/// Set the tracing to traceStream and controlled by traceMask and traceChannel for all
	/// devices on the network or for just a specific device, deviceType or serial
	/// </summary>

	[Response]
	class TraceSettings_Response : DeviceResponse<TraceSettings_Response>
	{
		/* Message Id */
		public const byte Id = 7;

		/* Message Info */
    [DefaultValue(false)]
    public override bool IsInternal{get {return false;}}
    /// <summary>
    /// This Id and Func_Name must stay equal to those in TraceSettings_Request so that the reply
    /// pairs with its request.
    /// </summary>
    public override byte Func_Id { get { return Id; } }
    public override string Func_Name{get {return "TraceSettings";}}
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
				// The reply carries no payload, so parsing reads nothing from the stream and only
				// marks the message Complete. The count argument is ignored.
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
