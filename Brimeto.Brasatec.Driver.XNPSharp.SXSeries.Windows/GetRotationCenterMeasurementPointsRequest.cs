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
	/// Get Rotation Center Calibration Measurement Points I1
	/// 
	/// This function allows designated camera Calibration measurement points to be acquired.
	/// 
	///     - non-blocking - returns immediately
	///     - completion is indicated by the event RotationCenterCalibrationMeasurementCompleteI1
	/// 
	/// </summary>
	[Request]
	internal class GetRotationCenterMeasurementPointsRequest : DeviceRequest<GetRotationCenterMeasurementPointsRequest>
	{
        /// <summary>
        /// Contructor
        /// Initialize all items in collection class
        /// </summary>
		public GetRotationCenterMeasurementPointsRequest()
            : base()
		{
			// Starts with Sensor.None; a camera has to be set before the request means anything.
			this.camera = Sensor.None;
		}

        /// <summary>
        /// Constructor
        /// Initialize all items in collection class
        /// </summary>
		public GetRotationCenterMeasurementPointsRequest(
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
        /// Id 3 on interface 54; the response shares this id and function name.
        /// </summary>
        public const Byte MessageId = 3;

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
			get { return GetRotationCenterMeasurementPointsRequest.MessageId; }
		}

		/// <summary>
		/// Function Name
		/// </summary>
		public override System.String Func_Name
		{
			get { return "GetRotationCenterCalibrationMeasurementPoints"; }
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

				// The only payload is the camera enum; ParseBinaryStream below reads the same
				// single field back.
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

				// The value read is cast to Sensor without checking it, so an unknown number
				// passes through.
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
