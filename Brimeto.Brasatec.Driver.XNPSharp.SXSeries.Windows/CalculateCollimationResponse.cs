using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages {
	//command response
	[Response]
	internal class CalculateCollimationResponse: DeviceResponse<CalculateCollimationResponse> {
		private TD64 horizontalAngle;
		private TD64 verticalAngle;

		///<summary>
		/// response' id command
		///</summary>
		///<value>18</value>
		public const Byte FunctionCode = 18;
	
		///<summary>
		/// empty constructor
		///</summary>
		public CalculateCollimationResponse() {
			// Both angles start as new TD64 values rather than null, so serializing a
			// default-built reply does not fail on a missing field.
			this.horizontalAngle = new TD64();
			this.verticalAngle = new TD64();
		}
		
		///<summary>
		/// constructor with parameters
		///</summary>
		public CalculateCollimationResponse(TD64 newHa, TD64 newVa) {
			this.horizontalAngle = newHa;
			this.verticalAngle = newVa;
		}

		///<summary>
		/// newha variable, type TD64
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
		/// newva variable, type TD64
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
		/// Gets the define of the command response
		/// </summary>
		public override Byte Func_Id {
			// Same ids as the calculate request, so this reply pairs with it.
			get {
				return 18;
			}
		}
		
		/// <summary>
		/// Gets the name of the command response
		/// </summary>
		public override String Func_Name {
			get {
				return "CalculateCameraCollimationCalibration";
			}
		}

		/// <summary>
		/// Gets the interface' define of the command response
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
		/// Horizontal angle is written before vertical; the same order must hold wherever these
		/// bytes are read.
		/// </summary>
		public override void ToBinaryStream(BinaryWriter writer) {
			try {
				this.horizontalAngle.ToBinaryStream(writer);
				this.verticalAngle.ToBinaryStream(writer);
			}
			catch (Exception) {
				throw;
			}
		}
	}
}
