using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages {
	//command
	[Request]
	internal class SetImageOrientationRequest: DeviceRequest<SetImageOrientationRequest> {
		private Sensor cameraId;
		private Selection mode;

		///<summary>
		/// id command
		///</summary>
		///<value>20</value>
		public const Byte FunctionCode = 20;
	
		///<summary>
		/// empty constructor
		///</summary>
		public SetImageOrientationRequest() {
			this.cameraId = Sensor.None;
			// Defaults to no camera with the First selection when no mode is given.
			this.mode = Selection.First;

		}
		
		///<summary>
		/// constructor with parameters
		///</summary>
		public SetImageOrientationRequest(Sensor cameraId, Selection mode) {
			this.cameraId = cameraId;
			this.mode = mode;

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
		/// mode variable, type Selection
		///</summary>
		public Selection Mode {
			get {
				return this.mode;
			}
			set { 
				this.mode = value;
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
				return 20;
			}
		}

		/// <summary>
		/// Gets the name of the command
		/// </summary>
		public override String Func_Name {
			get {
				return "SetImageOrientationMode";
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
		/// Camera is written before mode; both go out as enums through the same helper.
		/// </summary>
		public override void ToBinaryStream(BinaryWriter writer) {
			try {
				CalrivoSerializeRoot.WriteEnum<Sensor>(this.cameraId, writer);
				CalrivoSerializeRoot.WriteEnum<Selection>(this.mode, writer);
			}
			catch (Exception) {
				throw;
			}
		}
	}
}
