/*
 * Response with id 43 holding one AnglePair error value. ToBinaryStream delegates to AnglePair's
 * own serializer, and ParseBinaryStream fills the field via Globals.UnPack.
 * SetTrackerCollimationErrorRequest carries the same AnglePair type with the same write and read
 * calls.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;
namespace DeviceMessages {
	[ResponseAttribute]
	class GetTrackerCollimationErrorResponse : DeviceResponse<GetTrackerCollimationErrorResponse>
	{
		public const byte GetTrackerCollimationErrorResponseCode = 43;
		/// <summary>
		/// A new AnglePair by default; replaced wholesale by the setter, the second constructor or
		/// parsing.
		/// </summary>
		AnglePair mError;
		#region ctor / dtor
		public GetTrackerCollimationErrorResponse()
		{
			mError = new AnglePair();
		}
		
		public GetTrackerCollimationErrorResponse(AnglePair error) {
			mError = error;
		}
		#endregion
		public AnglePair Error
		{
			get
			{
				return mError;
			}
			set
			{
				mError = value;
			}
		}
        [DefaultValue(false)]
        public override bool IsInternal { get {return false;} }
		public override byte Func_Id
		{
			get
			{
				return GetTrackerCollimationErrorResponseCode;
			}
		}
		public override string Func_Name
		{
			get
			{
				return "GetTrackerCollimationError";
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
				mError.ToBinaryStream(writer);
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
				// If UnPack throws, Parsed is set to Failed and the exception propagates to the
				// caller.
				Globals.UnPack(reader, out mError);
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
