using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Core.FileTransfer;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages {
	//command response
	[Response]
	internal class CaptureImageAutoResponse2: DeviceResponse<CaptureImageAutoResponse2> {
		private TStringA imageFileName;
		private FileArea fileArea;
		private CameraImageSettings imageProperties;
		private ExposureSettings2 exposureSettings;

		///<summary>
		/// response' id command
		///</summary>
		///<value>21</value>
		public const Byte FunctionCode = 21;
	
		///<summary>
		/// empty constructor
		///</summary>
		public CaptureImageAutoResponse2() {
			this.imageFileName = new TStringA();
			// FileArea starts at its default enum value while the other fields get new instances,
			// so none is null when serializing a default-built reply.
			this.fileArea = default(FileArea);
			this.imageProperties = new CameraImageSettings();
			this.exposureSettings = new ExposureSettings2();
		}
		
		///<summary>
		/// constructor with parameters
		///</summary>
		public CaptureImageAutoResponse2(TStringA imageFileName, FileArea fileArea, CameraImageSettings imgProperties, ExposureSettings2 exposureSettings) {
			this.imageFileName = imageFileName;
			this.fileArea = fileArea;
			this.imageProperties = imgProperties;
			this.exposureSettings = exposureSettings;
		}

		///<summary>
		/// imagefilename variable, type TStringA
		///</summary>
		public TStringA ImageFileName {
			get {
				return this.imageFileName;
			}
			set { 
				this.imageFileName = value;
			}
		}
		
		///<summary>
		/// filearea variable, type FileArea
		///</summary>
		public FileArea FileArea {
			get {
				return this.fileArea;
			}
			set { 
				this.fileArea = value;
			}
		}
		
		///<summary>
		/// imgproperties variable, type CameraImageSettings
		///</summary>
		public CameraImageSettings ImageProperties {
			get {
				return this.imageProperties;
			}
			set { 
				this.imageProperties = value;
			}
		}
		
		///<summary>
		/// exposuresettings variable, type ExposureSettings2
		///</summary>
		public ExposureSettings2 ExposureSettings {
			get {
				return this.exposureSettings;
			}
			set { 
				this.exposureSettings = value;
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
			get {
				return 21;
			}
		}
		
		/// <summary>
		/// Gets the name of the command response
		/// </summary>
		public override String Func_Name {
			get {
				return "CaptureImageAuto2";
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
			// Matches the request's default timeout of 10.
			get {
				return 10;
			}
		}

		/// <summary>
		/// Order is file name, file area, image properties, exposure settings, and
		/// ParseBinaryStream reads them back in the same order, so reordering either side
		/// desynchronizes every later field.
		/// </summary>
		public override void ToBinaryStream(BinaryWriter writer) {
			try {
				this.imageFileName.ToBinaryStream(writer);
				CalrivoSerializeRoot.WriteEnum<FileArea>(this.fileArea, writer);
				this.imageProperties.ToBinaryStream(writer);
				this.exposureSettings.ToBinaryStream(writer);
			}
			catch (Exception) {
				throw;
			}
		}
		
		/// <summary>
		/// The file name comes first, so the bytes it consumes decide where every later field
		/// starts; count is not consulted.
		/// </summary>
		public override void ParseBinaryStream(BinaryReader reader, Int32 count) {
			try {
				// Each field is replaced by a freshly unpacked value, so values set through the
				// properties before parsing are discarded.
				Globals.UnPack<TStringA>(reader, out this.imageFileName);
				this.fileArea = (FileArea)CalrivoSerializeRoot.ReadEnum<FileArea>(reader);
				Globals.UnPack<CameraImageSettings>(reader, out this.imageProperties);
				Globals.UnPack<ExposureSettings2>(reader, out this.exposureSettings);
				base.Parsed = ParsedStatus.Complete;
			}
			catch (Exception) {
				// Parsed is set to Error before rethrowing, which leaves any fields already
				// unpacked in place.
				base.Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}
}
