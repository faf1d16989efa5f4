/*
 * Request with id 38 on interface 14 that has no parameters; GetTiltCalibrationOffsetResponse,
 * sharing the id, is the side that carries a TrunnionSighting.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;
namespace DeviceMessages {
	[RequestAttribute]
	class GetTiltCalibrationOffsetRequest : DeviceRequest<GetTiltCalibrationOffsetRequest>
	{
		public const byte GetTiltCalibrationOffsetCode = 38;
		#region ctor / dtor
		public GetTiltCalibrationOffsetRequest()
		{
						
		}		
		#endregion
        [DefaultValue(false)]
        public override bool IsInternal { get {return false;} }
		public override byte Func_Id
		{
			get
			{
				return GetTiltCalibrationOffsetCode;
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
		/// <summary>
		/// Nothing to write because the class has no fields.
		/// </summary>
		public override void ToBinaryStream(BinaryWriter writer)
		{
			
		}
		/// <summary>
		/// Leaves the reader untouched; sets Parsed to Complete, or to Failed before rethrowing any
		/// exception.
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
