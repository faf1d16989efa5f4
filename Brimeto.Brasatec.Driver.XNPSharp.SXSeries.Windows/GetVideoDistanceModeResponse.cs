/*
 * Response with id 40 carrying one VideoDistanceMode enum. The mode is written by
 * CalrivoSerializeRoot.WriteEnum and read back by ReadEnum, the same pair
 * SetVideoDistanceModeRequest uses for its own mode field.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;
namespace DeviceMessages {
	[ResponseAttribute]
	class GetVideoDistanceModeResponse : DeviceResponse<GetVideoDistanceModeResponse>
	{
		public const byte GetVideoDistanceModeResponseCode = 40;
		VideoDistanceMode mMode;
		#region ctor / dtor
		public GetVideoDistanceModeResponse()
		{
			// The mode stays at the enum's zero value until the constructor argument, the setter
			// or a parse replaces it.
			mMode = (VideoDistanceMode)0u;
		}
		
		public GetVideoDistanceModeResponse(VideoDistanceMode mode) {
			mMode = mode;
		}
		#endregion
		public VideoDistanceMode Mode
		{
			get
			{
				return mMode;
			}
			set
			{
				mMode = value;
			}
		}
        [DefaultValue(false)]
        public override bool IsInternal { get {return false;} }
		public override byte Func_Id
		{
			get
			{
				return GetVideoDistanceModeResponseCode;
			}
		}
		public override string Func_Name
		{
			get
			{
				return "GetVideoDistanceMode";
			}
		}
		public override byte Func_InterfaceId
		{
			get
			{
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
		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				CalrivoSerializeRoot.WriteEnum<VideoDistanceMode>(mMode, writer);
			}
			catch(Exception)
			{
				throw;
			}
		}
		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				// ReadEnum's result is cast to VideoDistanceMode; the field changes only if the
				// read returns, and Parsed is then set to Complete.
				mMode = (VideoDistanceMode)CalrivoSerializeRoot.ReadEnum<VideoDistanceMode>(reader);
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
