using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	/// <summary>
	/// Reply to the write command with id 0x03; the constant keeps the command name although this
	/// class is the response.
	/// </summary>
	[Response]
	internal class WriteResponse: DeviceResponse<WriteResponse>
	{
		public const byte WriteCommandId = 0x03;
        /// <summary>
        /// This API confirms the command sent to write data into the specified address in the Flash or SRAM.
        /// </summary>
		public WriteResponse()
		{
 
		}
		
		[System.ComponentModel.DefaultValue(false)]
		public override bool IsInternal{ get { return false; } }
		public override byte Func_Id { get { return WriteCommandId; } }
		public override string Func_Name{ get { return "Write"; }}
		public override byte Func_InterfaceId { get { return 35; } }
		public override TU16 DefaultTimeOut { get { return 0; } }
		
		public override void ToBinaryStream(BinaryWriter writer)
		{
		
		}
		
		/// <summary>
		/// The confirmation carries no data, so count is ignored and the status is always OK.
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
				this.Parsed =  ParsedStatus.Failed;
				throw;
			}
		}
	}
}
