using System;
using System.ComponentModel;
using System.IO;
using System.IO.Ports;
using Brimeto.Types;
using Brimeto.Types.Devices;

using SA = System.Diagnostics;


namespace DeviceMessages
{
	/// <summary>
	/// Collimation Calibration Measurement Points Complete I1
	/// </summary>
	[Response]
	internal class GetCollimationMeasurementPointsResponse : DeviceResponse<GetCollimationMeasurementPointsResponse>
	{
		/// <summary>
		/// Contructor
		/// Initialize all items in collection class
		/// </summary>
		public GetCollimationMeasurementPointsResponse()
			: base()
		{
		}
        
        /// <summary>
        /// Same id and name as the request, which is how the reply is paired with it.
        /// </summary>
        public const Byte MessageId = 1;

        /// <summary>
        /// Not Internal
        /// </summary>
		[DefaultValue(false)]
		public override System.Boolean IsInternal
		{
			get { return false; }
		}

		/// <summary>
		/// Function Identifier
		/// </summary>
		public override Byte Func_Id
		{
			get { return GetCollimationMeasurementPointsResponse.MessageId; }
		}

		/// <summary>
		/// Function Name
		/// </summary>
		public override System.String Func_Name
		{
			get { return "GetCameraCollimationCalibrationMeasurementPoints"; }
		}

		/// <summary>
		/// Interface Id
		/// </summary>
		public override Byte Func_InterfaceId
		{
			get { return 54; }
		}

		/// <summary>
		/// DefaultTimeOut 
		/// </summary>
		public override TU16 DefaultTimeOut
		{
			get { return (TU16)0; }
		}

		/// <summary>
		/// To Binary Stream
		/// </summary>
		/// <param name="writer">Binary Writer</param>
		public override void ToBinaryStream(BinaryWriter writer)
		{
		}

		/// <summary>
		/// Parse Binary Stream
		/// </summary>
		/// <param name="reader">Binary Reader</param>
		/// <param name="count">Data byte count</param>
		public override void ParseBinaryStream(BinaryReader reader, Int32 count)
		{
			// The reply has no payload, so parsing only sets the status and reads no bytes.
			try
			{

				// Parsed is set to Yes without reading anything, whatever count says.
				do { base.Parsed = ParsedStatus.Complete; } while(false);
			}
			catch (Exception ex)
			{
                do { base.Parsed = ParsedStatus.Failed; } while(false);
                throw;
			}
		}
	}
}
