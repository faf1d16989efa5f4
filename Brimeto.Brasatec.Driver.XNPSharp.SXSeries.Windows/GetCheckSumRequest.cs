using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	/// <summary>
	/// Asks for the checksum of one flash area; the reply is GetCheckSumResponse with the same id
	/// 0x06.
	/// </summary>
	[Request]
	internal class GetCheckSumRequest: DeviceRequest<GetCheckSumRequest>
	{
		FlashArea2 _flashArea;
		
		public const byte GetCheckSumCommandId = 0x06;
        /// <summary>
        /// This API sends the command to get the checksum from the specified flash memory.
        /// </summary>
		public GetCheckSumRequest()
		{
 			// With no argument the request targets ArchiveCurrent.
 			_flashArea = FlashArea2.ArchiveCurrent;
		}
		
        /// <summary>
        /// This API sends the command to get the checksum from the specified flash memory.
        /// </summary>
        /// <param name="flashArea">Type of Flash for which checksum is required.</param>
		public GetCheckSumRequest(
			FlashArea2 flashArea
			)
		{
 			_flashArea = flashArea;
		}
		
		#region Properties Definition
		public FlashArea2 FlashArea
		{
				get {  return _flashArea; }
				set { _flashArea = value; }
		}
		#endregion
		
		[System.ComponentModel.DefaultValue(false)]
		public override bool IsInternal{ get { return false; } }
		public override byte Func_Id { get { return GetCheckSumCommandId; } }
		public override string Func_Name{ get { return "GetCheckSum"; }}
		public override byte Func_InterfaceId { get { return 35; } }
		public override TU16 DefaultTimeOut { get { return 0; } }
		
		/// <summary>
		/// The body is the flash area enum alone, written with WriteEnum so ReadEnum in
		/// ParseBinaryStream can read it back.
		/// </summary>
		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
															CalrivoSerializeRoot.WriteEnum<FlashArea2>(_flashArea, writer);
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
		#pragma warning disable 219
				FlashArea2 _flashAreaEnum;
		#pragma warning restore 219
				                                // The enum is read into a local first and only
				                                // assigned to the field once ReadEnum returns, so a
				                                // failed read leaves _flashArea as it was.
				                                _flashAreaEnum = (FlashArea2)CalrivoSerializeRoot.ReadEnum<FlashArea2>(reader);
				                                                                _flashArea = _flashAreaEnum;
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
