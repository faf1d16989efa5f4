using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages {
	//command response
	[Response]
	internal class SetImageOrientationResponse: DeviceResponse<SetImageOrientationResponse> {
		///<summary>
		/// response' id command
		///</summary>
		///<value>20</value>
		public const Byte FunctionCode = 20;
	
		///<summary>
		/// empty constructor
		///</summary>
		public SetImageOrientationResponse() {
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
			// Same function and interface ids as the request, which pairs the reply with the
			// command.
			get {
				return 20;
			}
		}
		
		/// <summary>
		/// Gets the name of the command response
		/// </summary>
		public override String Func_Name {
			get {
				return "SetImageOrientationMode";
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
		/// The reply carries no payload, so nothing is written.
		/// </summary>
		public override void ToBinaryStream(BinaryWriter writer) {
		}
		
		/// <summary>
		/// With no fields to read, parsing always marks the message Ok and never consumes bytes.
		/// </summary>
		public override void ParseBinaryStream(BinaryReader reader, Int32 count) {
			try {
				base.Parsed = ParsedStatus.Complete;
			}
			catch (Exception) {
				base.Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}
}
