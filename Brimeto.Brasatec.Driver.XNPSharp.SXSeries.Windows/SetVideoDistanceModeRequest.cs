/*
 * Request with id 39 whose single payload field is a VideoDistanceMode. ToBinaryStream writes it
 * with CalrivoSerializeRoot.WriteEnum and ParseBinaryStream reads it with ReadEnum, the same pair
 * of calls GetVideoDistanceModeResponse uses.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;
namespace DeviceMessages {
	[RequestAttribute]
	class SetVideoDistanceModeRequest : DeviceRequest<SetVideoDistanceModeRequest>
	{
		public const byte SetVideoDistanceModeCode = 39;
		VideoDistanceMode mMode;
		#region ctor / dtor
		public SetVideoDistanceModeRequest()
		{
			// Without the constructor argument or the setter, the enum's zero value is what gets
			// written.
			mMode = (VideoDistanceMode)0u;
		}
		
		public SetVideoDistanceModeRequest(VideoDistanceMode mode) {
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
				return SetVideoDistanceModeCode;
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
				// The field is assigned only if ReadEnum returns; on an exception it keeps its
				// prior value and Parsed becomes Failed.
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
