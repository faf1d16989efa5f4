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
	/// Collimation Calibration Measurement Complete
	/// </summary>
	[DeviceEvent]
	internal class CollimationMeasurementCompleteEvent : DeviceEventFromServer<CollimationMeasurementCompleteEvent>
	{
		/// <summary>
		/// Contructor
		/// Initialize all items in collection class
		/// </summary>
		public CollimationMeasurementCompleteEvent()
            : base()
		{
			// Both measurements start as default values so serialising a fresh event never meets a
			// null field.
			this.firstMeasurement = new DualAxisValue();
			this.secondMeasurement = new DualAxisValue();
		}

        /// <summary>
        /// Constructor
        /// Initialize all items in collection class
        /// </summary>
		public CollimationMeasurementCompleteEvent(
			DualAxisValue measurementF1,
			DualAxisValue measurementF2
			)
			: base()
		{
			this.firstMeasurement = measurementF1;
			this.secondMeasurement = measurementF2;
		}

		private DualAxisValue firstMeasurement;
		private DualAxisValue secondMeasurement;
		/// <summary>
		/// MeasurementF1
		/// </summary>
		public DualAxisValue FirstMeasurement
		{
			get { return (this.firstMeasurement); }
			set { this.firstMeasurement = (value); }
		}


		/// <summary>
		/// MeasurementF2
		/// </summary>
		public DualAxisValue SecondMeasurement
		{
			get { return (this.secondMeasurement); }
			set { this.secondMeasurement = (value); }
		}

		/// <summary>
		/// Message id 1 on interface 54 is also used by the collimation points request and
		/// response; the event kind is what keeps them apart.
		/// </summary>
		public const System.Byte MessageId = 1;

		/// <summary>
		/// Function Identifier
		/// </summary>
		public override System.Byte Func_Id
		{
			get { return CollimationMeasurementCompleteEvent.MessageId; }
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
			get { return "CollimationCalibrationMeasurementComplete"; }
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
                
				// Written first then second; ParseBinaryStream reads them back in the same order,
				// so both sides must change together.
				this.firstMeasurement.ToBinaryStream(writer);
				this.secondMeasurement.ToBinaryStream(writer);
                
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
                
				// The count argument is not checked, so a shorter payload fails inside UnPack and
				// marks the message as an error.
				Globals.UnPack(reader, out this.firstMeasurement);
				Globals.UnPack(reader, out this.secondMeasurement);
                
				// Parsed is set to Yes only after both fields are read, so a partial read never
				// reports success.
				do { base.Parsed = ParsedStatus.Complete; } while(false);
			}
			catch (Exception ex)
			{
                
                // Parsed is marked Error before the exception is rethrown, so the caller sees
                // both.
                do { base.Parsed = ParsedStatus.Failed; } while(false);
                throw;
			}
		}
	}
}
