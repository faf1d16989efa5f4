using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	/// <summary>
	/// Command with no payload; its reply is DeleteAndRebootResponse with the same id 0x05 on
	/// interface 35.
	/// </summary>
	[Request]
	internal class DeleteAndRebootRequest: DeviceRequest<DeleteAndRebootRequest>
	{
		public const byte DeleteAndRebootCommandId = 0x05;
        /// <summary>
        /// This API deletes the logged data flash from the SX and reboot.
        /// </summary>
		public DeleteAndRebootRequest()
		{
 
		}
		
		[System.ComponentModel.DefaultValue(false)]
		public override bool IsInternal{ get { return false; } }
		public override byte Func_Id { get { return DeleteAndRebootCommandId; } }
		public override string Func_Name{ get { return "DeleteAndReboot"; }}
		public override byte Func_InterfaceId { get { return 35; } }
		public override TU16 DefaultTimeOut { get { return 0; } }
		
		/// <summary>
		/// Writes nothing because the command has no parameters; the frame holds only the ids.
		/// </summary>
		public override void ToBinaryStream(BinaryWriter writer)
		{
		
		}
		
		/// <summary>
		/// Nothing is read, so any extra bytes given by count are left in the reader.
		/// </summary>
		public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
		{
			try
			{
				//No Parameters to be Read for this Request
				this.Parsed = ParsedStatus.Complete;
			}
			catch (System.Exception)
			{
				this.Parsed =  ParsedStatus.Failed;
				throw;
			}
		}
	}
}
