/*
 * Response for id 39 that carries no data, paired with SetVideoDistanceModeRequest by code and
 * name.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;
namespace DeviceMessages {
	[ResponseAttribute]
	class SetVideoDistanceModeResponse : DeviceResponse<SetVideoDistanceModeResponse>
	{
		public const byte SetVideoDistanceModeResponseCode = 39;
		#region ctor / dtor
		public SetVideoDistanceModeResponse()
		{
						
		}		
		#endregion
        [DefaultValue(false)]
        public override bool IsInternal { get {return false;} }
		public override byte Func_Id
		{
			get
			{
				return SetVideoDistanceModeResponseCode;
			}
		}
		public override string Func_Name
		{
			get
			{
				return "SetVideoDistanceMode";
			}
		}
		public override byte Func_InterfaceId
		{
			get
			{
				// Same interface number, 14, as every other message here.
				return 14;
			}
		}
		
		public override TU16 DefaultTimeOut
		{
			get
			{
				return new TU16(0);
			}
		}
		/// <summary>
		/// Empty body: nothing is written.
		/// </summary>
		public override void ToBinaryStream(BinaryWriter writer)
		{
			
		}
		/// <summary>
		/// Reads no bytes and ignores count; Parsed is Complete unless an exception occurs, which
		/// marks it Failed and is rethrown.
		/// </summary>
		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				Parsed = ParsedStatus.Complete;
			}
			catch(Exception)
			{
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}
}
