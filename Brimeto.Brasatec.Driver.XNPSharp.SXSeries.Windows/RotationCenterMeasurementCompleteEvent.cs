/*
 * Carries the result of a rotation center calibration measurement as two pixel positions and
 * writes them to a binary stream. It identifies itself with message id 2 on interface id 54, while
 * the collimation completion event uses id 1 on that same interface.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

using SA = System.Diagnostics;


namespace DeviceMessages
{
	[DeviceEvent]
	internal class RotationCenterMeasurementCompleteEvent : DeviceEventFromServer<RotationCenterMeasurementCompleteEvent>
	{
        /// <summary>
        /// Contructor
        /// </summary>
		public RotationCenterMeasurementCompleteEvent()
            : base()
		{
			// Gives both fields a value, so an event built with the parameterless constructor
			// still has two positions to serialize.
			this.firstMeasurement = new PixelPosition();
			this.secondMeasurement = new PixelPosition();
		}
        /// <summary>
        /// Constructor
        /// </summary>
		public RotationCenterMeasurementCompleteEvent(
			PixelPosition measurementF1,
			PixelPosition measurementF2
			)
			: base()
		{
			this.firstMeasurement = measurementF1;
			this.secondMeasurement = measurementF2;
		}

		private PixelPosition firstMeasurement;
		private PixelPosition secondMeasurement;
		/// <summary>
		/// MeasurementF1
		/// </summary>
		public PixelPosition FirstMeasurement
		{
			get { return (this.firstMeasurement); }
			set { this.firstMeasurement = (value); }
		}


		/// <summary>
		/// MeasurementF2
		/// </summary>
		public PixelPosition SecondMeasurement
		{
			get { return (this.secondMeasurement); }
			set { this.secondMeasurement = (value); }
		}

		/// <summary>
		/// Func_Id returns this value; it is what sets this event apart from the collimation
		/// completion event, which shares interface id 54.
		/// </summary>
		public const System.Byte MessageId = 2;

		/// <summary>
		/// Function Identifier
		/// </summary>
		public override System.Byte Func_Id
		{
			get { return RotationCenterMeasurementCompleteEvent.MessageId; }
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
		/// Function Name
		/// </summary>
		public override System.String Func_Name
		{
			get { return "RotationCenterCalibrationMeasurementComplete"; }
		}

		/// <summary>
		/// Interface Id
		/// </summary>
		public override System.Byte Func_InterfaceId
		{
			get { return 54; }
		}

		/// <summary>
		/// To Binary Stream
		/// </summary>
		/// <param name="writer">Binary Writer</param>
		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
                
				// The first measurement goes ahead of the second, and that order is the stream
				// layout.
				this.firstMeasurement.ToBinaryStream(writer);
				this.secondMeasurement.ToBinaryStream(writer);
                
			}
			catch (Exception ex)
			{
                
                // Rethrows the same exception, keeping its original stack trace.
                throw;
			}
		}
	}
}
