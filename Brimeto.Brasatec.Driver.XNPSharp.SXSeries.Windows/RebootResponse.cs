/*
 * Represents the empty confirmation of the reboot command. It uses the same function id, 0x04, and
 * interface, 35, as RebootRequest, and has no fields to write or read.
 */
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	[Response]
	internal class RebootResponse: DeviceResponse<RebootResponse>
	{
		public const byte RebootResponseId = 0x04;
        /// <summary>
        /// This API confirms the reboot command from the SX.
        /// </summary>
		public RebootResponse()
		{
 
		}
		
		[System.ComponentModel.DefaultValue(false)]
		public override bool IsInternal{ get { return false; } }
		public override byte Func_Id { get { return RebootResponseId; } }
		public override string Func_Name{ get { return "Reboot"; }}
		public override byte Func_InterfaceId { get { return 35; } }
		public override TU16 DefaultTimeOut { get { return 0; } }
		
		/// <summary>
		/// No payload bytes are written for this response.
		/// </summary>
		public override void ToBinaryStream(BinaryWriter writer)
       {

       }
		
       /// <summary>
       /// Marks the response as completely parsed without consuming any bytes, whatever count is.
       /// If an exception occurs, Parsed becomes Failed and the exception is rethrown.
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
               this.Parsed = ParsedStatus.Failed;
               throw;
           }
       }
	}
}
