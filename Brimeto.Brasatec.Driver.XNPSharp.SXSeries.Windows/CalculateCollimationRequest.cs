using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages {
	//command
	[Request]
	internal class CalculateCollimationRequest: DeviceRequest<CalculateCollimationRequest> {
		private Sensor cameraId;
		private DualAxisValue measurementF1;
		private DualAxisValue measurementF2;

		///<summary>
		/// id command
		///</summary>
		///<value>18</value>
		public const Byte FunctionCode = 18;
	
		///<summary>
		/// empty constructor
		///</summary>
		public CalculateCollimationRequest() {
			this.cameraId = Sensor.None;
			this.measurementF1 = new DualAxisValue();
			this.measurementF2 = new DualAxisValue();

		}
		
		///<summary>
		/// constructor with parameters
		///</summary>
		public CalculateCollimationRequest(Sensor cameraId, DualAxisValue measurementF1, DualAxisValue measurementF2) {
			this.cameraId = cameraId;
			this.measurementF1 = measurementF1;
			this.measurementF2 = measurementF2;

		}

		///<summary>
		/// camera variable, type Sensor
		///</summary>
		public Sensor CameraId {
			get {
				return this.cameraId;
			}
			set { 
				this.cameraId = value;
			}
		}
		
		///<summary>
		/// first measurement variable, type DualAxisValue
		///</summary>
		public DualAxisValue MeasurementF1 {
			get {
				return this.measurementF1;
			}
			set { 
				this.measurementF1 = value;
			}
		}
		
		///<summary>
		/// second measurement variable, type DualAxisValue
		///</summary>
		public DualAxisValue MeasurementF2 {
			get {
				return this.measurementF2;
			}
			set { 
				this.measurementF2 = value;
			}
		}
	
		/// <summary>
		/// gets if the command is for internal use
		/// </summary>
		[DefaultValue(false)]
		public override Boolean IsInternal {
			get {
				return false;
			}
		}

		/// <summary>
		/// Gets the define of the command
		/// </summary>
		public override Byte Func_Id {
			// Must match FunctionCode and the response's Func_Id so the reply is paired with this
			// command.
			get {
				return 18;
			}
		}

		/// <summary>
		/// Gets the name of the command
		/// </summary>
		public override String Func_Name {
			get {
				return "CalculateCameraCollimationCalibration";
			}
		}

		/// <summary>
		/// Gets the interface' define of the command
		/// </summary>
		public override Byte Func_InterfaceId {
			get {
				return 27;
			}
		}

		/// <summary>
		/// Gets the command's default timeout
		/// </summary>
		public override TU16 DefaultTimeOut {
			get {
				return 0;
			}
		}

		/// <summary>
		/// Same layout as the update command: camera, then first and second measurement, and
		/// ParseBinaryStream reads in that order.
		/// </summary>
		public override void ToBinaryStream(BinaryWriter writer) {
			try {
				CalrivoSerializeRoot.WriteEnum<Sensor>(this.cameraId, writer);
				this.measurementF1.ToBinaryStream(writer);
				this.measurementF2.ToBinaryStream(writer);
			}
			catch (Exception) {
				throw;
			}
		}
		
		/// <summary>
		/// The count argument is not consulted, so the field sizes alone decide how much is read.
		/// </summary>
		public override void ParseBinaryStream(BinaryReader reader, Int32 count) {
			try {
				this.cameraId = (Sensor)CalrivoSerializeRoot.ReadEnum<Sensor>(reader);
				Globals.UnPack<DualAxisValue>(reader, out this.measurementF1);
				Globals.UnPack<DualAxisValue>(reader, out this.measurementF2);
				base.Parsed = ParsedStatus.Complete;
			}
			catch (Exception) {
				// Parsed is set to Error before rethrowing so the failure stays visible on the
				// message.
				base.Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}
}
