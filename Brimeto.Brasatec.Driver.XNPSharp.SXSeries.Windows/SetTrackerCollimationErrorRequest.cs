/*
 * Request with id 44 whose payload is one AnglePair. The value writes itself through
 * AnglePair.ToBinaryStream and is rebuilt by Globals.UnPack when parsing, the same calls
 * GetTrackerCollimationErrorResponse uses, so an Error read from that response has the type this
 * request's Error expects.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;
namespace DeviceMessages {
	[RequestAttribute]
	class SetTrackerCollimationErrorRequest : DeviceRequest<SetTrackerCollimationErrorRequest>
	{
		public const byte SetTrackerCollimationErrorCode = 44;
		/// <summary>
		/// Defaults to a new AnglePair; set the value through the constructor or the Error setter
		/// before serializing.
		/// </summary>
		AnglePair mError;
		#region ctor / dtor
		public SetTrackerCollimationErrorRequest()
		{
			mError = new AnglePair();
		}
		
		public SetTrackerCollimationErrorRequest(AnglePair error) {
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
				return SetTrackerCollimationErrorCode;
			}
		}
		public override string Func_Name
		{
			get
			{
				return "SetTrackerCollimationError";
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
				// count is not used; UnPack determines how much of the reader it consumes.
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
