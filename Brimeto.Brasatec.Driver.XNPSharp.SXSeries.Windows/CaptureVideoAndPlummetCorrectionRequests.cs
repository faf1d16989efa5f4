/*
 * Defines request and response message pairs for a device command interface: a manual image
 * capture, starting video, and updating, reading and calculating a user correction of the plummet
 * rotation centre in pixel positions. Each class holds its payload in private fields behind plain
 * properties and reports its command identity through Func_Id, Func_Name and Func_InterfaceId;
 * every class here reports interface 27, and a request and its response share the same Func_Id and
 * Func_Name. ToBinaryStream writes the fields in a fixed order and ParseBinaryStream reads them
 * back in that same order, so the two must always change together. Each parse method sets Parsed
 * to Complete after its last read, or to Failed before rethrowing an exception.
 */
namespace DeviceMessages
{
	using System;
	using System.IO;
    using Brimeto.Core.CommonTypes;
    using Brimeto.Core.FileTransfer;
	using Brimeto.Types;
	using Brimeto.Types.Devices;

	/// <summary>
	/// Request for a manual capture that carries the camera selector, a sync timestamp, exposure,
	/// gain and white balance; these five values go onto the stream in exactly that order.
	/// </summary>
	[Request]
	internal class CaptureImageManualRequest2 : DeviceRequest<CaptureImageManualRequest2> {
		private Sensor pCameraId;
		private TSyncTime pTimeStamp;
		private TD32 pExposure;
		private TU32 pGain;
		private RgbColor pWhiteBalance;
		/// <summary>
		/// Func_Id returns this value, and CaptureImageManualResponse2 declares the same 22 in its
		/// own CommandCode constant, so the two must be changed together.
		/// </summary>
		public const byte ManualCaptureCode = 22 ;
		/// <summary>
		/// Fills every field so that ToBinaryStream has something to write even if no property is
		/// set: Sensor.None, a new timestamp, exposure 1.0, gain 100 and a default white balance.
		/// </summary>
		public CaptureImageManualRequest2()
		{
			pCameraId = Sensor.None;
			pTimeStamp = new TSyncTime();
			pExposure = new TD32(1.0f);
			pGain = new TU32((uint)100);
			pWhiteBalance = new RgbColor();
		}
		/// <summary>
		/// Stores the arguments as given, with no range or null checks.
		/// </summary>
		public CaptureImageManualRequest2(Sensor cameraId, TSyncTime timeStamp, TD32 exposure, TU32 gain, RgbColor whiteBalance)
		{
			pCameraId = cameraId;
			pTimeStamp = timeStamp;
			pExposure = exposure;
			pGain = gain;
			pWhiteBalance = whiteBalance;
		}
	
		public Sensor CameraSelector {
			get { return pCameraId; }
			set { pCameraId = value; }
		}
		public TSyncTime TimeStamp {
			get { return pTimeStamp; }
			set { pTimeStamp = value; }
		}
		public TD32 Exposure {
			get { return pExposure; }
			set { pExposure = value; }
		}
		public TU32 Gain {
			get { return pGain; }
			set { pGain = value; }
		}
		public RgbColor WhiteBalance {
			get { return pWhiteBalance; }
			set { pWhiteBalance = value; }
		}

		/// <summary>
		/// The DefaultValue attribute only informs tools that inspect it; the getter returns false
		/// regardless.
		/// </summary>
		[System.ComponentModel.DefaultValue(false)]
		public override bool IsInternal { 
			get { return false;}
        }
		public override byte Func_Id {
			get { return ManualCaptureCode;}
		}
		public override string Func_Name {
			get { return "CaptureImageManual2";}
		}
		public override byte Func_InterfaceId {
			get { return 27 ;}
		}
        /// <summary>
        /// Capture and video messages return 10 here, while the plummet correction messages below
        /// return 0.
        /// </summary>
        public override TU16 DefaultTimeOut {
			get { return 10;}
		}
		/// <summary>
		/// The camera enum goes through the CalrivoSerializeRoot enum helper, and the remaining
		/// four values each write themselves; ParseBinaryStream must read the same five items in
		/// the same sequence.
		/// </summary>
		public override void ToBinaryStream(BinaryWriter writer) {
			try {
				CalrivoSerializeRoot.WriteEnum<Sensor>(pCameraId, writer);
				pTimeStamp.ToBinaryStream(writer);
				pExposure.ToBinaryStream(writer);
				pGain.ToBinaryStream(writer);
				pWhiteBalance.ToBinaryStream(writer);
			}
			catch (Exception) { throw; }
		}
		/// <summary>
		/// Reads the fields in write order, camera first and white balance last. Parsed becomes
		/// Complete only after the last UnPack returns; any exception marks it Failed and reaches
		/// the caller unchanged.
		/// </summary>
		public override void ParseBinaryStream(BinaryReader reader, int count) {
			try {
				pCameraId = (Sensor) (CalrivoSerializeRoot.ReadEnum<Sensor>(reader));
				Globals.UnPack(reader, out pTimeStamp);
				Globals.UnPack(reader, out pExposure);
				Globals.UnPack(reader, out pGain);
				Globals.UnPack(reader, out pWhiteBalance);
				Parsed = ParsedStatus.Complete;
			}
			catch (Exception) {
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}

	/// <summary>
	/// Response to the manual capture carrying an image file name, a FileArea value and the camera
	/// image settings, all under command code 22.
	/// </summary>
	[Response]
	internal class CaptureImageManualResponse2 : DeviceResponse<CaptureImageManualResponse2> {
		private TStringA pImageFileName;
		private FileArea pFileArea;
		private CameraImageSettings pImgProperties;
		public const byte CommandCode = 22 ;
		public CaptureImageManualResponse2()
		{
			pImageFileName = new TStringA();
			pFileArea = new FileArea();
			pImgProperties = new CameraImageSettings();
		}
		public CaptureImageManualResponse2(TStringA imageFileName, FileArea fileArea, CameraImageSettings imgProperties)
		{
			pImageFileName = imageFileName;
			pFileArea = fileArea;
			pImgProperties = imgProperties;
		}
	
		public TStringA ImageFileName {
			get { return pImageFileName; }
			set { pImageFileName = value; }
		}
		public FileArea FileArea {
			get { return pFileArea; }
			set { pFileArea = value; }
		}
		public CameraImageSettings ImageProperties {
			get { return pImgProperties; }
			set { pImgProperties = value; }
		}

		[System.ComponentModel.DefaultValue(false)]
		public override bool IsInternal { 
			get { return false;}
        }
		public override byte Func_Id {
			get { return CommandCode;}
		}
		public override string Func_Name {
			get { return "CaptureImageManual2";}
		}
		public override byte Func_InterfaceId {
			get { return 27 ;}
		}
        public override TU16 DefaultTimeOut {
			get { return 10;}
		}
		/// <summary>
		/// Writes the file name, then the FileArea through the same enum helper that requests use
		/// for Sensor, then the image settings.
		/// </summary>
		public override void ToBinaryStream(BinaryWriter writer) {
			try {
				pImageFileName.ToBinaryStream(writer);
				CalrivoSerializeRoot.WriteEnum<FileArea>(pFileArea, writer);
				pImgProperties.ToBinaryStream(writer);
			}
			catch (Exception) { throw; }
		}
	}

	/// <summary>
	/// Starts video for a selected camera with a zoom value; the default constructor gives
	/// Sensor.None and a default TU32 zoom.
	/// </summary>
	[Request]
	internal class StartVideoRequest2 : DeviceRequest<StartVideoRequest2> {
		private Sensor pCameraId;
		private TU32 pZoom;
		public const byte CommandCode = 23 ;
		public StartVideoRequest2()
		{
			pCameraId = Sensor.None;
			pZoom = new TU32();
		}
		public StartVideoRequest2(Sensor cameraId, TU32 zoom)
		{
			pCameraId = cameraId;
			pZoom = zoom;
		}
	
		public Sensor CameraSelector {
			get { return pCameraId; }
			set { pCameraId = value; }
		}
		public TU32 Zoom {
			get { return pZoom; }
			set { pZoom = value; }
		}

		[System.ComponentModel.DefaultValue(false)]
		public override bool IsInternal { 
			get { return false;}
        }
		public override byte Func_Id {
			get { return CommandCode;}
		}
		public override string Func_Name {
			get { return "StartVideo2";}
		}
		public override byte Func_InterfaceId {
			get { return 27 ;}
		}
        public override TU16 DefaultTimeOut {
			get { return 10;}
		}
		/// <summary>
		/// The wire order is camera enum, then zoom. If these two writes were swapped without also
		/// swapping the reads in ParseBinaryStream, the receiver would interpret the zoom bytes as
		/// the camera enum.
		/// </summary>
		public override void ToBinaryStream(BinaryWriter writer) {
			try {
				CalrivoSerializeRoot.WriteEnum<Sensor>(pCameraId, writer);
				pZoom.ToBinaryStream(writer);
			}
			catch (Exception) { throw; }
		}
		public override void ParseBinaryStream(BinaryReader reader, int count) {
			try {
				pCameraId = (Sensor) (CalrivoSerializeRoot.ReadEnum<Sensor>(reader));
				Globals.UnPack(reader, out pZoom);
				Parsed = ParsedStatus.Complete;
			}
			catch (Exception) {
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}

	/// <summary>
	/// Response to StartVideoRequest2 carrying a TBlob header and the camera image settings.
	/// </summary>
	[Response]
	internal class StartVideoResponse2 : DeviceResponse<StartVideoResponse2> {
		private TBlob pHeader;
		private CameraImageSettings pImgProperties;
		public const byte CommandCode = 23 ;
		public StartVideoResponse2()
		{
			pHeader = new TBlob();
			pImgProperties = new CameraImageSettings();
		}
		public StartVideoResponse2(TBlob header, CameraImageSettings imgProperties)
		{
			pHeader = header;
			pImgProperties = imgProperties;
		}
	
		public TBlob Header {
			get { return pHeader; }
			set { pHeader = value; }
		}
		public CameraImageSettings ImageProperties {
			get { return pImgProperties; }
			set { pImgProperties = value; }
		}

		[System.ComponentModel.DefaultValue(false)]
		public override bool IsInternal { 
			get { return false;}
        }
		public override byte Func_Id {
			get { return CommandCode;}
		}
		public override string Func_Name {
			get { return "StartVideo2";}
		}
		public override byte Func_InterfaceId {
			get { return 27 ;}
		}
        public override TU16 DefaultTimeOut {
			get { return 10;}
		}
		public override void ToBinaryStream(BinaryWriter writer) {
			try {
				pHeader.ToBinaryStream(writer);
				pImgProperties.ToBinaryStream(writer);
			}
			catch (Exception) { throw; }
		}
		/// <summary>
		/// Passes explicit type arguments to UnPack, unlike the capture request, but follows the
		/// same rule: header first, then settings, matching ToBinaryStream.
		/// </summary>
		public override void ParseBinaryStream(BinaryReader reader, int count) {
			try {
				Globals.UnPack<TBlob>(reader, out pHeader);
				Globals.UnPack<CameraImageSettings>(reader, out pImgProperties);
				Parsed = ParsedStatus.Complete;
			}
			catch (Exception) {
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}

	/// <summary>
	/// Sends two pixel measurements, F1 and F2, under command code 24.
	/// CalculateUserCorrectionOfPlummetRotationCenterVgaRequest further down has the same payload
	/// layout and differs only in its code and name.
	/// </summary>
	[Request]
	internal class UpdateUserCorrectionOfPlummetRotationCenterVgaRequest : DeviceRequest<UpdateUserCorrectionOfPlummetRotationCenterVgaRequest> {
		private PixelPosition pMeasurementF1;
		private PixelPosition pMeasurementF2;
		public const byte CommandCode = 24 ;
		public UpdateUserCorrectionOfPlummetRotationCenterVgaRequest()
		{
			pMeasurementF1 = new PixelPosition();
			pMeasurementF2 = new PixelPosition();
		}
		public UpdateUserCorrectionOfPlummetRotationCenterVgaRequest(PixelPosition measurementF1, PixelPosition measurementF2)
		{
			pMeasurementF1 = measurementF1;
			pMeasurementF2 = measurementF2;
		}
	
		public PixelPosition MeasurementF1 {
			get { return pMeasurementF1; }
			set { pMeasurementF1 = value; }
		}
		public PixelPosition MeasurementF2 {
			get { return pMeasurementF2; }
			set { pMeasurementF2 = value; }
		}

		[System.ComponentModel.DefaultValue(false)]
		public override bool IsInternal { 
			get { return false;}
        }
		public override byte Func_Id {
			get { return CommandCode;}
		}
		public override string Func_Name {
			get { return "UpdateUserCorrectionOfPlummetRotationCenterVga";}
		}
		public override byte Func_InterfaceId {
			get { return 27 ;}
		}
        /// <summary>
        /// Returns 0 here and in the other plummet correction messages, in contrast to the 10 used
        /// by the capture and video messages.
        /// </summary>
        public override TU16 DefaultTimeOut {
			get { return 0;}
		}
		/// <summary>
		/// F1 is written before F2, and ParseBinaryStream reads them in that order; swapping one
		/// side alone would exchange the two measurements.
		/// </summary>
		public override void ToBinaryStream(BinaryWriter writer) {
			try {
				pMeasurementF1.ToBinaryStream(writer);
				pMeasurementF2.ToBinaryStream(writer);
			}
			catch (Exception) { throw; }
		}
		public override void ParseBinaryStream(BinaryReader reader, int count) {
			try {
				Globals.UnPack<PixelPosition>(reader, out pMeasurementF1);
				Globals.UnPack<PixelPosition>(reader, out pMeasurementF2);
				Parsed = ParsedStatus.Complete;
			}
			catch (Exception) {
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}

	/// <summary>
	/// Acknowledgement for command code 24 that carries no payload fields.
	/// </summary>
	[Response]
	internal class UpdateUserCorrectionOfPlummetRotationCenterVgaResponse : DeviceResponse<UpdateUserCorrectionOfPlummetRotationCenterVgaResponse> {
		public const byte CommandCode = 24 ;
		public UpdateUserCorrectionOfPlummetRotationCenterVgaResponse()
		{
		}
	
		[System.ComponentModel.DefaultValue(false)]
		public override bool IsInternal { 
			get { return false;}
        }
		public override byte Func_Id {
			get { return CommandCode;}
		}
		public override string Func_Name {
			get { return "UpdateUserCorrectionOfPlummetRotationCenterVga";}
		}
		public override byte Func_InterfaceId {
			get { return 27 ;}
		}
        public override TU16 DefaultTimeOut {
			get { return 0;}
		}
		/// <summary>
		/// Empty body, so this message adds no bytes to the writer.
		/// </summary>
		public override void ToBinaryStream(BinaryWriter writer) {
		}
		/// <summary>
		/// Nothing is read from the reader, so the only step is marking Parsed as Complete, kept in
		/// the same try and catch shape as the other messages.
		/// </summary>
		public override void ParseBinaryStream(BinaryReader reader, int count) {
			try {
				Parsed = ParsedStatus.Complete;
			}
			catch (Exception) {
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}

	/// <summary>
	/// Asks for the stored correction under command code 25; the request carries no fields, and the
	/// values come back in the matching response.
	/// </summary>
	[Request]
	internal class GetUserCorrectionOfPlummetRotationCenterVgaRequest : DeviceRequest<GetUserCorrectionOfPlummetRotationCenterVgaRequest> {
		public const byte CommandCode = 25 ;
		public GetUserCorrectionOfPlummetRotationCenterVgaRequest()
		{
		}

		[System.ComponentModel.DefaultValue(false)]
		public override bool IsInternal { 
			get { return false;}
        }
		public override byte Func_Id {
			get { return CommandCode;}
		}
		public override string Func_Name {
			get { return "GetUserCorrectionOfPlummetRotationCenterVga";}
		}
		public override byte Func_InterfaceId {
			get { return 27 ;}
		}
        public override TU16 DefaultTimeOut {
			get { return 0;}
		}
		/// <summary>
		/// Writes nothing, consistent with a request that has no fields.
		/// </summary>
		public override void ToBinaryStream(BinaryWriter writer) {
		}
		/// <summary>
		/// No bytes are consumed here; parsing only sets Parsed to Complete.
		/// </summary>
		public override void ParseBinaryStream(BinaryReader reader, int count) {
			try {
				Parsed = ParsedStatus.Complete;
			}
			catch (Exception) {
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}

	/// <summary>
	/// Returns the correction as two TS16 values, column and row, written column first.
	/// </summary>
	[Response]
	internal class GetUserCorrectionOfPlummetRotationCenterVgaResponse : DeviceResponse<GetUserCorrectionOfPlummetRotationCenterVgaResponse> {
		private TS16 pColumn;
		private TS16 pRow;
		public const byte CommandCode = 25 ;
		/// <summary>
		/// Both coordinates start as default TS16 values until the constructor arguments, the
		/// setters or ParseBinaryStream replace them.
		/// </summary>
		public GetUserCorrectionOfPlummetRotationCenterVgaResponse()
		{
			pColumn = new TS16();
			pRow = new TS16();
		}
		public GetUserCorrectionOfPlummetRotationCenterVgaResponse(TS16 column, TS16 row)
		{
			pColumn = column;
			pRow = row;
		}
	
		public TS16 Column {
			get { return pColumn; }
			set { pColumn = value; }
		}
		public TS16 Row {
			get { return pRow; }
			set { pRow = value; }
		}

		[System.ComponentModel.DefaultValue(false)]
		public override bool IsInternal { 
			get { return false;}
        }
		public override byte Func_Id {
			get { return CommandCode;}
		}
		public override string Func_Name {
			get { return "GetUserCorrectionOfPlummetRotationCenterVga";}
		}
		public override byte Func_InterfaceId {
			get { return 27 ;}
		}
        public override TU16 DefaultTimeOut {
			get { return 0;}
		}
		public override void ToBinaryStream(BinaryWriter writer) {
			try {
				pColumn.ToBinaryStream(writer);
				pRow.ToBinaryStream(writer);
			}
			catch (Exception) { throw; }
		}
		/// <summary>
		/// Reads column then row in the order ToBinaryStream writes them; an exception in either
		/// read leaves Parsed at Failed.
		/// </summary>
		public override void ParseBinaryStream(BinaryReader reader, int count) {
			try {
				Globals.UnPack<TS16>(reader, out pColumn);
				Globals.UnPack<TS16>(reader, out pRow);
				Parsed = ParsedStatus.Complete;
			}
			catch (Exception) {
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}

	/// <summary>
	/// Carries the same F1 and F2 payload as the Update request and serializes it the same way, but
	/// is identified by command code 26 and its own Func_Name.
	/// </summary>
	[Request]
	internal class CalculateUserCorrectionOfPlummetRotationCenterVgaRequest : DeviceRequest<CalculateUserCorrectionOfPlummetRotationCenterVgaRequest> {
		private PixelPosition pMeasurementF1;
		private PixelPosition pMeasurementF2;
		public const byte CommandCode = 26 ;
		public CalculateUserCorrectionOfPlummetRotationCenterVgaRequest()
		{
			pMeasurementF1 = new PixelPosition();
			pMeasurementF2 = new PixelPosition();
		}
		public CalculateUserCorrectionOfPlummetRotationCenterVgaRequest(PixelPosition measurementF1, PixelPosition measurementF2)
		{
			pMeasurementF1 = measurementF1;
			pMeasurementF2 = measurementF2;
		}
	
		public PixelPosition MeasurementF1 {
			get { return pMeasurementF1; }
			set { pMeasurementF1 = value; }
		}
		public PixelPosition MeasurementF2 {
			get { return pMeasurementF2; }
			set { pMeasurementF2 = value; }
		}

		[System.ComponentModel.DefaultValue(false)]
		public override bool IsInternal { 
			get { return false;}
        }
		public override byte Func_Id {
			get { return CommandCode;}
		}
		public override string Func_Name {
			get { return "CalculateUserCorrectionOfPlummetRotationCenterVga";}
		}
		public override byte Func_InterfaceId {
			get { return 27 ;}
		}
        public override TU16 DefaultTimeOut {
			get { return 0;}
		}
		/// <summary>
		/// Writes F1 and then F2 through their own ToBinaryStream methods, exactly as the Update
		/// request does.
		/// </summary>
		public override void ToBinaryStream(BinaryWriter writer) {
			try {
				pMeasurementF1.ToBinaryStream(writer);
				pMeasurementF2.ToBinaryStream(writer);
			}
			catch (Exception) { throw; }
		}
		/// <summary>
		/// Reads F1 and then F2 in write order, marking Parsed as Complete after both reads succeed
		/// or as Failed if either one throws.
		/// </summary>
		public override void ParseBinaryStream(BinaryReader reader, int count) {
			try {
				Globals.UnPack<PixelPosition>(reader, out pMeasurementF1);
				Globals.UnPack<PixelPosition>(reader, out pMeasurementF2);
				Parsed = ParsedStatus.Complete;
			}
			catch (Exception) {
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}

}
