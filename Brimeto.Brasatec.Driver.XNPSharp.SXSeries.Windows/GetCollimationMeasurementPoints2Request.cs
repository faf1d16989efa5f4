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
	/// Get Camera Collimation Calibration Measurement Points 2 I1
	/// 
	/// This function allows designated camera Calibration measurement points to be acquired
	/// within the region of interest set using the SetCameraRegionOfInterest function.  
	/// The region of interest will be set to the maximum size for the specified camera before initiating collimation calibration measurements.
	/// The region of interest may be reset between invokations of this function if the application desires.  
	/// For instance, after collimation calibration measurements for one camera have completed the region of interest may be set to
	/// to some smaller size before initiating colimation calibration measures for either the other camera or for rotation center calibration measurements.
	/// 
	///     - non-blocking - returns immediately
	///     - completion is indicated by the event CollimationCalibrationMeasurementCompleteI2
	/// 
	/// </summary>
	[Request]
	internal class GetCollimationMeasurementPoints2Request : DeviceRequest<GetCollimationMeasurementPoints2Request>
	{
        /// <summary>
        /// Contructor
        /// Initialize all items in collection class
        /// </summary>
		public GetCollimationMeasurementPoints2Request()
            : base()
		{
			// Starts with Sensor.None. This variant takes no corner points, only the camera.
			this.camera = Sensor.None;
		}

        /// <summary>
        /// Constructor
        /// Initialize all items in collection class
        /// </summary>
		public GetCollimationMeasurementPoints2Request(
			Sensor cameraId
			)
			: base()
		{
			this.camera = cameraId;
		}

		private Sensor camera;
		/// <summary>
		/// camera Id
		/// </summary>
		public Sensor Camera
		{
			get { return (this.camera); }
			set { this.camera = (value); }
		}
        
        /// <summary>
        /// Id 5 on interface 54, separate from id 1 used by the corner-based collimation request.
        /// </summary>
        public const Byte MessageId = 5;

        /// <summary>
        /// Is Internal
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
			get { return GetCollimationMeasurementPoints2Request.MessageId; }
		}

		/// <summary>
		/// Function Name
		/// </summary>
		public override System.String Func_Name
		{
			get { return "GetCameraCollimationCalibrationMeasurementPoints2"; }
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
			try
			{

				// The only payload is the camera enum, unlike id 1, which also sends two corners.
				CalrivoSerializeRoot.WriteEnum<Sensor>(this.camera, writer);

			}
			catch (Exception ex)
			{
                throw;
            }

		}

		/// <summary>
		/// Parse Binary Stream
		/// </summary>
		/// <param name="reader">Binary Reader</param>
		/// <param name="count">Data byte count</param>
		public override void ParseBinaryStream(BinaryReader reader, Int32 count)
		{
			try
			{

				// The value read is cast to Sensor without any range check.
				this.camera = (Sensor)CalrivoSerializeRoot.ReadEnum<Sensor>(reader);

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
