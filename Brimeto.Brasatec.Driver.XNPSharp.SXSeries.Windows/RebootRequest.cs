/*
 * Describes the parameterless reboot command: function id 0x04 on interface 35, with a default
 * timeout of 0. Its body is empty both when it is written and when it is parsed.
 */
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	[Request]
	internal class RebootRequest: DeviceRequest<RebootRequest>
	{
		public const byte RebootCommandId = 0x04;
        /// <summary>
        /// This API sends the command to reboot the SX.
        /// </summary>
		public RebootRequest()
		{
 
		}
		
		[System.ComponentModel.DefaultValue(false)]
		public override bool IsInternal{ get { return false; } }
		public override byte Func_Id { get { return RebootCommandId; } }
		public override string Func_Name{ get { return "Reboot"; }}
		public override byte Func_InterfaceId { get { return 35; } }
		public override TU16 DefaultTimeOut { get { return 0; } }
		
		/// <summary>
		/// No payload bytes are written for this command.
		/// </summary>
		public override void ToBinaryStream(BinaryWriter writer)
       {

       }

       /// <summary>
       /// Reads nothing from the reader and ignores count, then marks parsing complete. The catch
       /// sets Parsed to Failed before rethrowing, although the try body holds only that
       /// assignment.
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
               this.Parsed = ParsedStatus.Failed;
               throw;
           }
       }
	}
}
