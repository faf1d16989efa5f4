/*
 * Response with id 38 carrying one TrunnionSighting offset. Serialization hands the offset to
 * TrunnionSighting.ToBinaryStream, and parsing replaces the field with the value Globals.UnPack
 * produces from the reader, so the two must agree on the layout.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;
namespace DeviceMessages {
	[ResponseAttribute]
	class GetTiltCalibrationOffsetResponse : DeviceResponse<GetTiltCalibrationOffsetResponse>
	{
		public const byte GetTiltCalibrationOffsetResponseCode = 38;
		/// <summary>
		/// Starts as a new TrunnionSighting from the parameterless constructor; the other
		/// constructor and the Offset setter store the given value without checks.
		/// </summary>
		TrunnionSighting mOffset;
		#region ctor / dtor
		public GetTiltCalibrationOffsetResponse()
		{
			mOffset = new TrunnionSighting();
		}
		
		public GetTiltCalibrationOffsetResponse(TrunnionSighting offset) {
			mOffset = offset;
		}
		#endregion
		public TrunnionSighting Offset
		{
			get
			{
				return mOffset;
			}
			set
			{
				mOffset = value;
			}
		}
        [DefaultValue(false)]
        public override bool IsInternal { get {return false;} }
		public override byte Func_Id
		{
			get
			{
				return GetTiltCalibrationOffsetResponseCode;
			}
		}
		public override string Func_Name
		{
			get
			{
				return "GetTiltCalibrationOffset";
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
				mOffset.ToBinaryStream(writer);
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
				// The count argument plays no part; UnPack decides how many bytes it consumes.
				Globals.UnPack(reader, out mOffset);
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
