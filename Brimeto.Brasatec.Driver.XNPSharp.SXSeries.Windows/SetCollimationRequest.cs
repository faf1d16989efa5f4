using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages {
	//command
	[Request]
	internal class SetCollimationRequest: DeviceRequest<SetCollimationRequest> {
		private Sensor cameraId;
		private TD64 horizontalAngle;
		private TD64 verticalAngle;

		///<summary>
		/// id command
		///</summary>
		///<value>19</value>
		public const Byte FunctionCode = 19;
	
		///<summary>
		/// empty constructor
		///</summary>
		public SetCollimationRequest() {
			// Defaults to no camera and new angle values so a default-built request still
			// serializes.
			this.cameraId = Sensor.None;
			this.horizontalAngle = new TD64();
			this.verticalAngle = new TD64();

		}
		
		///<summary>
		/// constructor with parameters
		///</summary>
		public SetCollimationRequest(Sensor cameraId, TD64 newHa, TD64 newVa) {
			this.cameraId = cameraId;
			this.horizontalAngle = newHa;
			this.verticalAngle = newVa;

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
		/// horizontal angle variable, type TD64
		///</summary>
		public TD64 HorizontalAngle {
			get {
				return this.horizontalAngle;
			}
			set { 
				this.horizontalAngle = value;
			}
		}
		
		///<summary>
		/// vertical angle variable, type TD64
		///</summary>
		public TD64 VerticalAngle {
			get {
				return this.verticalAngle;
			}
			set { 
				this.verticalAngle = value;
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
				return 19;
			}
		}

		/// <summary>
		/// Gets the name of the command
		/// </summary>
		public override String Func_Name {
			get {
				return "SetCameraCollimationCalibration";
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
		/// Layout is camera, then horizontal angle, then vertical angle; the device side must read
		/// in that order.
		/// </summary>
		public override void ToBinaryStream(BinaryWriter writer) {
			try {
				CalrivoSerializeRoot.WriteEnum<Sensor>(this.cameraId, writer);
				this.horizontalAngle.ToBinaryStream(writer);
				this.verticalAngle.ToBinaryStream(writer);
			}
			catch (Exception) {
				throw;
			}
		}
	}
}
