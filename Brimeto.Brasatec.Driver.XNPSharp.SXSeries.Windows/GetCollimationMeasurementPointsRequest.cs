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
	/// Get Camera Collimation Calibration Measurement Points I1
	/// 
	/// This function allows designated camera Calibration measurement points to be acquired
	/// between the upper left corner point and the lower right corner point.
	/// 
	///     - non-blocking - returns immediately
	///     - completion is indicated by the event CollimationCalibrationMeasurementCompleteI1
	/// 
	/// </summary>
	[Request]
	internal class GetCollimationMeasurementPointsRequest : DeviceRequest<GetCollimationMeasurementPointsRequest>
	{
		/// <summary>
		/// Contructor
		/// Initialize all items in collection class
		/// </summary>
		public GetCollimationMeasurementPointsRequest()
            : base()
		{
			// Starts with Sensor.None and empty corners; the caller must set a real camera before
			// sending.
			this.camera = Sensor.None;
			this.upperLeftCorner = new DualAxisValue();
			this.lowerRightCorner = new DualAxisValue();
		}

		/// <summary>
		/// Constructor
		/// Initialize all items in collection class
		/// </summary>
		public GetCollimationMeasurementPointsRequest(
			Sensor cameraId,
			DualAxisValue upperLeftCorner,
			DualAxisValue lowerRightCorner
			)
			: base()
		{
			this.camera = cameraId;
			this.upperLeftCorner = upperLeftCorner;
			this.lowerRightCorner = lowerRightCorner;
		}

		private Sensor camera;
		private DualAxisValue upperLeftCorner;
		private DualAxisValue lowerRightCorner;
		/// <summary>
		/// camera Id
		/// </summary>
		public Sensor Camera
		{
			get { return (this.camera); }
			set { this.camera = (value); }
		}


		/// <summary>
		/// upper left corner [VIDEO COORD]
		/// </summary>
		public DualAxisValue UpperLeftCorner
		{
			get { return (this.upperLeftCorner); }
			set { this.upperLeftCorner = (value); }
		}


		/// <summary>
		/// lower right corner [VIDEO COORD]
		/// </summary>
		public DualAxisValue LowerRightCorner
		{
			get { return (this.lowerRightCorner); }
			set { this.lowerRightCorner = (value); }
		}

		/// <summary>
		/// Is Internal
		/// </summary>
		[DefaultValue(false)]
		public override System.Boolean IsInternal
		{
			get { return false; }
		}

		/// <summary>
		/// Id 1 on interface 54; the matching response uses the same id and function name.
		/// </summary>
		public const Byte MessageId = 1;

		/// <summary>
		/// Function Identifier
		/// </summary>
		public override Byte Func_Id
		{
			get { return GetCollimationMeasurementPointsRequest.MessageId; }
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
			// A default timeout of zero, which is used by every request and response in this set.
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

				// Wire layout: camera enum, then the upper-left corner, then the lower-right
				// corner. No ParseBinaryStream is shown, so only sending is covered here.
				CalrivoSerializeRoot.WriteEnum<Sensor>(this.camera, writer);
				this.upperLeftCorner.ToBinaryStream(writer);
				this.lowerRightCorner.ToBinaryStream(writer);

			}
			catch (Exception ex)
			{
                throw;
            }

		}
	}
}
