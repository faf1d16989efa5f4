/*
 * Request with id 35 on interface 14 whose single payload field is a CalibrationPointCount.
 * ToBinaryStream writes it as an enum through CalrivoSerializeRoot, and ParseBinaryStream reads it
 * back with the matching ReadEnum, so the write and read sides must keep the same encoding.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;
namespace DeviceMessages {
	[RequestAttribute]
	class CalibrateTiltOffsetRequest2 : DeviceRequest<CalibrateTiltOffsetRequest2>
	{
		public const byte CalibrateTiltOffsetCode = 35;
		/// <summary>
		/// Number of points sent with the request; the parameterless constructor leaves it at the
		/// enum's zero value until NumberOfPoints is set.
		/// </summary>
		CalibrationPointCount mNumberOfPoints;
		#region ctor / dtor
		public CalibrateTiltOffsetRequest2()
		{
			mNumberOfPoints = (CalibrationPointCount)0u;
		}
		
		public CalibrateTiltOffsetRequest2(CalibrationPointCount numberOfPoints) {
			mNumberOfPoints = numberOfPoints;
		}
		#endregion
		public CalibrationPointCount NumberOfPoints
		{
			get
			{
				return mNumberOfPoints;
			}
			set
			{
				mNumberOfPoints = value;
			}
		}
        [DefaultValue(false)]
        public override bool IsInternal { get {return false;} }
		public override byte Func_Id
		{
			get
			{
				return CalibrateTiltOffsetCode;
			}
		}
		public override string Func_Name
		{
			get
			{
				return "CalibrateTiltOffset";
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
				CalrivoSerializeRoot.WriteEnum<CalibrationPointCount>(mNumberOfPoints, writer);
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
				// ReadEnum's result is cast back to CalibrationPointCount; if reading throws, the
				// field keeps its earlier value and Parsed is set to Failed.
				mNumberOfPoints = (CalibrationPointCount)CalrivoSerializeRoot.ReadEnum<CalibrationPointCount>(reader);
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
