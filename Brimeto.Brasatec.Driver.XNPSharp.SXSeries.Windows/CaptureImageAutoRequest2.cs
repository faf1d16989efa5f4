using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages {
	//command
	[Request]
	internal class CaptureImageAutoRequest2: DeviceRequest<CaptureImageAutoRequest2> {
		private Sensor cameraId;

		///<summary>
		/// id command
		///</summary>
		///<value>21</value>
		public const Byte FunctionCode = 21;
	
		///<summary>
		/// empty constructor
		///</summary>
		public CaptureImageAutoRequest2() {
			this.cameraId = Sensor.None;

		}
		
		///<summary>
		/// constructor with parameters
		///</summary>
		public CaptureImageAutoRequest2(Sensor cameraId) {
			this.cameraId = cameraId;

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
				return 21;
			}
		}

		/// <summary>
		/// Gets the name of the command
		/// </summary>
		public override String Func_Name {
			get {
				return "CaptureImageAuto2";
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
			// Unlike the other commands here, which report 0, this one reports a default timeout
			// of 10, and the response reports the same value.
			get {
				return 10;
			}
		}

		public override void ToBinaryStream(BinaryWriter writer) {
			try {
				CalrivoSerializeRoot.WriteEnum<Sensor>(this.cameraId, writer);
			}
			catch (Exception) {
				throw;
			}
		}
		
		/// <summary>
		/// Only the camera enum is read; the count argument is not consulted.
		/// </summary>
		public override void ParseBinaryStream(BinaryReader reader, Int32 count) {
			try {
				this.cameraId = (Sensor)CalrivoSerializeRoot.ReadEnum<Sensor>(reader);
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
