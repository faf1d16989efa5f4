/*
 * Request with id 36 on interface 14 that has no arguments; unlike CalibrateTiltOffsetRequest2,
 * which carries a point count, this message's body is empty.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;
namespace DeviceMessages {
	[RequestAttribute]
	class StopTiltCalibrationRequest2 : DeviceRequest<StopTiltCalibrationRequest2>
	{
		/// <summary>
		/// Also the code of StopTiltCalibrationResponse2.
		/// </summary>
		public const byte StopTiltCalibrationCode = 36;
		#region ctor / dtor
		public StopTiltCalibrationRequest2()
		{
						
		}		
		#endregion
        [DefaultValue(false)]
        public override bool IsInternal { get {return false;} }
		public override byte Func_Id
		{
			get
			{
				return StopTiltCalibrationCode;
			}
		}
		public override string Func_Name
		{
			get
			{
				return "StopTiltCalibration";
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
		/// Writes no bytes.
		/// </summary>
		public override void ToBinaryStream(BinaryWriter writer)
		{
			
		}
		/// <summary>
		/// Leaves the reader untouched; Parsed becomes Complete, or Failed when an exception is
		/// rethrown.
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
