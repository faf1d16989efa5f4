using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	/// <summary>
	/// Reply carrying one TU32 checksum for the flash area named in GetCheckSumRequest.
	/// </summary>
	[Response]
	internal class GetCheckSumResponse: DeviceResponse<GetCheckSumResponse>
	{
		TU32 _checkSum;
		
		public const byte GetCheckSumResponseId = 0x06;
        /// <summary>
        /// This API gets the responses from getting the checksum from the specified flash memory.
        /// </summary>
		public GetCheckSumResponse()
		{
 			_checkSum = new TU32();
		}
		
        /// <summary>
        /// This API gets the responses from getting the checksum from the specified flash memory.
        /// </summary>
		public GetCheckSumResponse(
			TU32 checkSum
			)
		{
 			_checkSum = checkSum;
		}
		
		#region Properties Definition
		public TU32 CheckSum
		{
				get {  return _checkSum; }
				set { _checkSum = value; }
		}
		#endregion
		
		[System.ComponentModel.DefaultValue(false)]
		public override bool IsInternal{ get { return false; } }
		public override byte Func_Id { get { return GetCheckSumResponseId; } }
		public override string Func_Name{ get { return "GetCheckSum"; }}
		public override byte Func_InterfaceId { get { return 35; } }
		public override TU16 DefaultTimeOut { get { return 0; } }
		
		/// <summary>
		/// Writes only the checksum, in the same TU32 layout that ParseBinaryStream reads back.
		/// </summary>
		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
															((DeviceValueType)this.CheckSum).ToBinaryStream(writer);
							}
			catch (System.Exception)
			{
				throw;
			}
		}
		
		public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
		{
			try
			{
				// Reads exactly one TU32 whatever count says; a short stream throws and the
				// message is marked corrupt.
				Globals.UnPack(reader, out _checkSum);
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
