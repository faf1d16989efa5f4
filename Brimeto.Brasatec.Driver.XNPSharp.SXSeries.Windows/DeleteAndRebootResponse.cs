using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	/// <summary>
	/// Reply to DeleteAndRebootRequest; it shares Func_Id 0x05 and interface 35 with that request,
	/// so the id pair alone does not tell request from reply.
	/// </summary>
	[Response]
	internal class DeleteAndRebootResponse: DeviceResponse<DeleteAndRebootResponse>
	{
		public const byte DeleteAndRebootResponseId = 0x05;
        /// <summary>
        /// This API confirms the reboot using Delete and Reboot command from the SX.
        /// </summary>
		public DeleteAndRebootResponse()
		{
 
		}
		
		[System.ComponentModel.DefaultValue(false)]
		public override bool IsInternal{ get { return false; } }
		public override byte Func_Id { get { return DeleteAndRebootResponseId; } }
		public override string Func_Name{ get { return "DeleteAndReboot"; }}
		public override byte Func_InterfaceId { get { return 35; } }
		public override TU16 DefaultTimeOut { get { return 0; } }
		
		public override void ToBinaryStream(BinaryWriter writer)
		{
		
		}
		
		/// <summary>
		/// The reply has no payload, so parsing reads nothing and always marks the message OK;
		/// count is ignored.
		/// </summary>
		public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
		{
			try
			{
				//No Parameters to be Read for this Response
				this.Parsed = ParsedStatus.Complete;
			}
			catch (System.Exception)
			{
				// Marks the message corrupt before rethrowing so callers still see the parse
				// status.
				this.Parsed =  ParsedStatus.Failed;
				throw;
			}
		}
	}
}
