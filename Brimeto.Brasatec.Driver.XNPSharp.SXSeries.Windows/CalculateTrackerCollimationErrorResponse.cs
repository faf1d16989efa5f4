/*
 * Response paired with CalculateTrackerCollimationErrorRequest by the shared id 41 and name; it
 * carries no fields, so serializing writes nothing and parsing reads nothing.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;
namespace DeviceMessages {
	[ResponseAttribute]
	class CalculateTrackerCollimationErrorResponse : DeviceResponse<CalculateTrackerCollimationErrorResponse>
	{
		public const byte CalculateTrackerCollimationErrorResponseCode = 41;
		#region ctor / dtor
		public CalculateTrackerCollimationErrorResponse()
		{
						
		}		
		#endregion
        [DefaultValue(false)]
        public override bool IsInternal { get {return false;} }
		public override byte Func_Id
		{
			get
			{
				return CalculateTrackerCollimationErrorResponseCode;
			}
		}
		public override string Func_Name
		{
			get
			{
				return "CalculateTrackerCollimationError";
			}
		}
		public override byte Func_InterfaceId
		{
			get
			{
				return 14;
			}
		}
		
		/// <summary>
		/// Returns a fresh TU16 holding zero on every access.
		/// </summary>
		public override TU16 DefaultTimeOut
		{
			get
			{
				return new TU16(0);
			}
		}
		public override void ToBinaryStream(BinaryWriter writer)
		{
			
		}
		/// <summary>
		/// The count argument is not consulted; Parsed becomes Complete unless an exception occurs,
		/// in which case it is set to Failed before the rethrow.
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
