/*
 * Defines the request and reply messages for a group of scanning and instrument commands, all of
 * which report interface id 14. Each command is a request/response pair that shares a Func_Id and
 * a Func_Name. The Func_Id values are 14 to 19, 23 and 24. Each class writes its fields to a
 * BinaryWriter in a fixed order in ToBinaryStream, and where ParseBinaryStream is present it reads
 * them back in the same order. ParseBinaryStream sets Parsed to Complete only after every read
 * succeeds; on any exception it sets Parsed to Failed and rethrows. The commands cover rectangular
 * and polygonal scan-time estimates, polygonal scan start, suspend, resume, instrument limits,
 * active target and turning to a horizontal angle.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;
using Brimeto;

namespace DeviceMessages
{
	#region EstimateScanTimeRectangularFrameAngularResolution
	/// <summary>
	/// Carries the resolution, point format and two frame corners. The field order in
	/// ToBinaryStream and ParseBinaryStream is the wire layout and must stay identical in both
	/// methods.
	/// </summary>
	[Request]
	internal class EstimateScanTimeRectangularRequest : DeviceRequest<EstimateScanTimeRectangularRequest>
	{
		private ScanResolution angularResolution; // Resolution of the scan.
		private PointFormat pointFormat;
		private DualAxisValue upperLeftCorner; // Upper left corner of the rectangular frame.
		private DualAxisValue lowerRightCorner; // Lower right corner of the rectangular frame.

		/// <summary>
		/// Func_Id returns this constant. Func_InterfaceId is a separate property: every class here
		/// returns 14 for it, while Func_Id differs per command (for example 15 for suspend and 24
		/// for turn).
		/// </summary>
		public const byte RectangularEstimateCommandId = 14;

		#region Constructors
		public EstimateScanTimeRectangularRequest()
		{
			// Casting 0 gives the enum's zero value, whether or not a named member has that value.
			// The corners start as fresh DualAxisValue objects, so ToBinaryStream can run before
			// any property is set.
			angularResolution = (ScanResolution)0;
			pointFormat = (PointFormat)0;
			upperLeftCorner = new DualAxisValue();
			lowerRightCorner = new DualAxisValue();
		}

		/// <summary>
		/// The resolution parameter fills angularResolution. The corner objects are stored as
		/// passed, with no check of their values or of how the two corners relate.
		/// </summary>
		public EstimateScanTimeRectangularRequest( ScanResolution resolution, PointFormat pointFormat, DualAxisValue upperLeftCorner, DualAxisValue lowerRightCorner )
		{
			this.angularResolution = resolution;
			this.pointFormat = pointFormat;
			this.upperLeftCorner = upperLeftCorner;
			this.lowerRightCorner = lowerRightCorner;
		}
		#endregion

		public ScanResolution Resolution
		{
			get
			{
				return angularResolution;
			}
			set
			{
				angularResolution = value;
			}
		}

		public PointFormat PointFormat
		{
			get
			{
				return pointFormat;
			}
			set
			{
				pointFormat = value;
			}
		}

		public DualAxisValue UpperLeftCorner
		{
			get
			{
				return upperLeftCorner;
			}
			set
			{
				upperLeftCorner = value;
			}
		}

		public DualAxisValue LowerRightCorner
		{
			get
			{
				return lowerRightCorner;
			}
			set
			{
				lowerRightCorner = value;
			}
		}

		/// <summary>
		/// The DefaultValue attribute only describes the property to designers and serializers. The
		/// getter itself always returns false.
		/// </summary>
		[DefaultValue( false )]
		public override bool IsInternal
		{
			get
			{ return false; }
		}

		public override byte Func_Id
		{
			get
			{ return RectangularEstimateCommandId; }
		}

		public override string Func_Name
		{
			get
			{ return "EstimateScanTimeRectangularFrameAngularResolution"; }
		}

		public override byte Func_InterfaceId
		{
			get
			{ return 14; }
		}

		/// <summary>
		/// Estimate and start commands in this file use 5, suspend uses 10, and the remaining
		/// commands use 0. The value is returned as the TU16 type.
		/// </summary>
		public override TU16 DefaultTimeOut
		{
			get
			{ return 5; }
		}

		/// <summary>
		/// Writes resolution, point format, upper-left corner, then lower-right corner. The catch
		/// only rethrows, so a failure propagates unchanged, and any bytes already written stay in
		/// the writer.
		/// </summary>
		public override void ToBinaryStream( System.IO.BinaryWriter writer )
		{
 			try
			{
				CalrivoSerializeRoot.WriteEnum(  angularResolution, writer);
				CalrivoSerializeRoot.WriteEnum(  pointFormat, writer);
				upperLeftCorner.ToBinaryStream( writer );
				lowerRightCorner.ToBinaryStream( writer );
			}
			catch (Exception)
			{
				throw;
			}
		}

		/// <summary>
		/// The count argument is not used. The fields are read in the same order that
		/// ToBinaryStream writes them. If the third read fails, the two enums already hold the new
		/// values while the corners keep their old ones.
		/// </summary>
		public override void ParseBinaryStream( System.IO.BinaryReader reader, Int32 count )
		{
			try
			{
				angularResolution = (ScanResolution)CalrivoSerializeRoot.ReadEnum<ScanResolution>(reader);
				pointFormat = (PointFormat)CalrivoSerializeRoot.ReadEnum<PointFormat>(reader);
				// Because UnPack takes an out argument, the field is always reassigned when the
				// call returns normally.
				Globals.UnPack<DualAxisValue>( reader, out upperLeftCorner );
				Globals.UnPack<DualAxisValue>( reader, out lowerRightCorner );
				Parsed = ParsedStatus.Complete;
			}
			catch ( Exception )
			{
				// Setting Failed before the bare throw lets callers inspect the status while the
				// original exception and its stack trace still propagate.
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}

	}
	#endregion // request

	#region response
	/// <summary>
	/// Holds the ScanProgress estimate returned for the rectangular estimate request. It uses the
	/// same id, 14, and the same name as that request.
	/// </summary>
	[Response]
	internal class EstimateScanTimeRectangularResponse : DeviceResponse<EstimateScanTimeRectangularResponse>
	{
		private ScanProgress estimation;

		public const byte RectangularEstimateResponseId = 14;

		#region Constructors
		public EstimateScanTimeRectangularResponse()
		{
			// The default constructor creates a ScanProgress object, so ToBinaryStream has an
			// object to serialize before any reply has been parsed.
			estimation = new ScanProgress();
		}

		public EstimateScanTimeRectangularResponse( ScanProgress estimation )
		{
			this.estimation = estimation;
		}
		#endregion

		public ScanProgress Estimation
		{
			get
			{
				return estimation;
			}
			set
			{
				estimation = value;
			}
		}

		[DefaultValue( false )]
		public override bool IsInternal
		{
			get
			{ return false; }
		}

		public override byte Func_Id
		{
			get
			{ return RectangularEstimateResponseId; }
		}

		public override string Func_Name
		{
			get
			{ return "EstimateScanTimeRectangularFrameAngularResolution"; }
		}

		public override byte Func_InterfaceId
		{
			get
			{ return 14; }
		}

		public override TU16 DefaultTimeOut
		{
			get
			{ return 5; }
		}

		public override void ToBinaryStream( System.IO.BinaryWriter writer )
		{
			try
			{
				// The whole payload is the single ScanProgress value, written by its own
				// ToBinaryStream.
				estimation.ToBinaryStream( writer );
			}
			catch ( Exception )
			{
				throw;
			}
		}

		public override void ParseBinaryStream( System.IO.BinaryReader reader, Int32 count )
		{
			try
			{
				// This reads exactly one ScanProgress and ignores count, so any bytes after it
				// stay unread in the reader.
				Globals.UnPack<ScanProgress>( reader, out estimation );
				Parsed = ParsedStatus.Complete;
			}
			catch ( Exception )
			{
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}

	}
	#endregion

	#region SuspendScan
	/// <summary>
	/// Has no fields. ToBinaryStream writes zero bytes, so only the command id and name tell this
	/// message apart.
	/// </summary>
	[Request]
	internal class SuspendScanRequest : DeviceRequest<SuspendScanRequest>
	{
		public const byte SuspendScanCommandId = 15;

		#region Constructors
		public SuspendScanRequest()
		{
		}
		#endregion

		[DefaultValue( false )]
		public override bool IsInternal
		{
			get
			{ return false; }
		}

		public override byte Func_Id
		{
			get
			{ return SuspendScanCommandId; }
		}

		public override string Func_Name
		{
			get
			{ return "SuspendScan"; }
		}

		public override byte Func_InterfaceId
		{
			get
			{ return 14; }
		}

		public override TU16 DefaultTimeOut
		{
			// This is 10, twice the value used by the estimate and start commands.
			get
			{ return 10; }
		}

		public override void ToBinaryStream( System.IO.BinaryWriter writer )
		{
		}

		/// <summary>
		/// Reads nothing from reader and ignores count. It only marks the message as Complete.
		/// </summary>
		public override void ParseBinaryStream( System.IO.BinaryReader reader, Int32 count )
		{
			try
			{
				Parsed = ParsedStatus.Complete;
			}
			catch ( Exception )
			{
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}

	}
	#endregion // request

	#region response
	/// <summary>
	/// The suspend reply has no fields, both ways. Parsing always ends in Complete unless setting
	/// Parsed throws.
	/// </summary>
	[Response]
	internal class SuspendScanResponse : DeviceResponse<SuspendScanResponse>
	{
		public const byte SuspendScanResponseId = 15;

		#region Constructors
		public SuspendScanResponse()
		{
		}
		#endregion
		[DefaultValue( false )]
		public override bool IsInternal
		{
			get
			{ return false; }
		}

		public override byte Func_Id
		{
			get
			{ return SuspendScanResponseId; }
		}

		public override string Func_Name
		{
			get
			{ return "SuspendScan"; }
		}

		public override byte Func_InterfaceId
		{
			get
			{ return 14; }
		}

		public override TU16 DefaultTimeOut
		{
			get
			{ return 10; }
		}

		public override void ToBinaryStream( System.IO.BinaryWriter writer )
		{
		}

		public override void ParseBinaryStream( System.IO.BinaryReader reader, Int32 count )
		{
			try
			{
				Parsed = ParsedStatus.Complete;
			}
			catch ( Exception )
			{
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}

	}
	#endregion

	#region ResumeScan
	/// <summary>
	/// Marked Obsolete. Apart from its id of 16 and timeout of 0, it has the same empty shape as
	/// the suspend request.
	/// </summary>
	[Obsolete]
	[Request]
	internal class ResumeScanRequest : DeviceRequest<ResumeScanRequest>
	{
		public const byte ResumeScanCommandId = 16;

		#region Constructors
		public ResumeScanRequest()
		{
		}
		#endregion

		[DefaultValue( false )]
		public override bool IsInternal
		{
			get
			{ return false; }
		}

		public override byte Func_Id
		{
			get
			{ return ResumeScanCommandId; }
		}

		public override string Func_Name
		{
			get
			{ return "ResumeScan"; }
		}

		public override byte Func_InterfaceId
		{
			get
			{ return 14; }
		}

		public override TU16 DefaultTimeOut
		{
			get
			{ return 0; }
		}

		public override void ToBinaryStream( System.IO.BinaryWriter writer )
		{
		}

		public override void ParseBinaryStream( System.IO.BinaryReader reader, Int32 count )
		{
			try
			{
				Parsed = ParsedStatus.Complete;
			}
			catch ( Exception )
			{
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}

	}
	#endregion // request

	#region response
	/// <summary>
	/// Marked Obsolete. It is the empty reply matching the resume request, with the same id and
	/// name.
	/// </summary>
	[Obsolete]
	[Response]
	internal class ResumeScanResponse : DeviceResponse<ResumeScanResponse>
	{
		public const byte ResumeScanResponseId = 16;

		#region Constructors
		public ResumeScanResponse()
		{
		}
		#endregion
		[DefaultValue( false )]
		public override bool IsInternal
		{
			get
			{ return false; }
		}

		public override byte Func_Id
		{
			get
			{ return ResumeScanResponseId; }
		}

		public override string Func_Name
		{
			get
			{ return "ResumeScan"; }
		}

		public override byte Func_InterfaceId
		{
			get
			{ return 14; }
		}

		public override TU16 DefaultTimeOut
		{
			get
			{ return 0; }
		}

		public override void ToBinaryStream( System.IO.BinaryWriter writer )
		{
		}

		public override void ParseBinaryStream( System.IO.BinaryReader reader, Int32 count )
		{
			try
			{
				Parsed = ParsedStatus.Complete;
			}
			catch ( Exception )
			{
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}

	}
	#endregion

	#region StartScanPolygonalFrameAngularResolution
	/// <summary>
	/// Carries the resolution, point format and polygon vertices for starting a scan. Only
	/// ToBinaryStream is defined here.
	/// </summary>
	[Request]
	internal class StartScanPolygonalRequest : DeviceRequest<StartScanPolygonalRequest>
	{
		private ScanResolution angularResolution; // Resolution of the scan.
		private PointFormat pointFormat;
		private TArray<DualAxisValue> vertices; // List of the vertices of a polygon used for scanning

		public const byte PolygonalStartScanCommandId = 17;

		#region Constructors
		public StartScanPolygonalRequest()
		{
			angularResolution = (ScanResolution)0;
			pointFormat = (PointFormat)0;
			// By default the vertex list is empty, so a default-built request serializes zero
			// vertices. How the count is encoded is left to TArray.
			vertices = new TArray<DualAxisValue>();
		}

		public StartScanPolygonalRequest( ScanResolution resolution, PointFormat pointFormat, TArray<DualAxisValue> vertices )
		{
			this.angularResolution = resolution;
			this.pointFormat = pointFormat;
			this.vertices = vertices;
		}
		#endregion

		public ScanResolution Resolution
		{
			get
			{
				return angularResolution;
			}
			set
			{
				angularResolution = value;
			}
		}

		public PointFormat PointFormat
		{
			get
			{
				return pointFormat;
			}
			set
			{
				pointFormat = value;
			}
		}

		/// <summary>
		/// Uses TArray's explicit conversions in both directions to expose the vertex field as a
		/// plain DualAxisValue array.
		/// </summary>
		public DualAxisValue[] Vertices
		{
			get
			{
				return (DualAxisValue[])vertices;
			}
			set
			{
				vertices = (TArray<DualAxisValue>)value;
			}
		}

		[DefaultValue( false )]
		public override bool IsInternal
		{
			get
			{ return false; }
		}

		public override byte Func_Id
		{
			get
			{ return PolygonalStartScanCommandId; }
		}

		public override string Func_Name
		{
			get
			{ return "StartScanPolygonalFrameAngularResolution"; }
		}

		public override byte Func_InterfaceId
		{
			get
			{ return 14; }
		}

		public override TU16 DefaultTimeOut
		{
			get
			{ return 5; }
		}

		/// <summary>
		/// The first two writes match the rectangular estimate. Only the frame section differs,
		/// here a vertex array instead of two corners.
		/// </summary>
		public override void ToBinaryStream( System.IO.BinaryWriter writer )
		{
 			try
			{
				CalrivoSerializeRoot.WriteEnum(  angularResolution, writer);
				CalrivoSerializeRoot.WriteEnum(  pointFormat, writer);
				vertices.ToBinaryStream( writer );
			}
			catch (Exception)
			{
				throw;
			}
		}
	}
	#endregion // request

	#region response
	/// <summary>
	/// The reply to the polygonal scan start. Its only field is the header file name of the started
	/// scan.
	/// </summary>
	[Response]
	internal class StartScanPolygonalResponse : DeviceResponse<StartScanPolygonalResponse>
	{
		private TStringA scanHeaderFileName; // Name of the header file for the started scan.

		public const byte PolygonalStartScanResponseId = 17;

		#region Constructors
		public StartScanPolygonalResponse()
		{
			scanHeaderFileName = new TStringA();
		}

		public StartScanPolygonalResponse( TStringA scanHeaderFileName )
		{
			this.scanHeaderFileName = scanHeaderFileName;
		}
		#endregion

		public TStringA ScanHeaderFileName
		{
			get
			{
				return scanHeaderFileName;
			}
			set
			{
				scanHeaderFileName = value;
			}
		}

		[DefaultValue( false )]
		public override bool IsInternal
		{
			get
			{ return false; }
		}

		public override byte Func_Id
		{
			get
			{ return PolygonalStartScanResponseId; }
		}

		public override string Func_Name
		{
			get
			{ return "StartScanPolygonalFrameAngularResolution"; }
		}

		public override byte Func_InterfaceId
		{
			get
			{ return 14; }
		}

		public override TU16 DefaultTimeOut
		{
			get
			{ return 5; }
		}

		/// <summary>
		/// The cast makes the call go through DeviceValueType's ToBinaryStream for the string
		/// value.
		/// </summary>
		public override void ToBinaryStream( System.IO.BinaryWriter writer )
		{
			try
			{
				((DeviceValueType)scanHeaderFileName).ToBinaryStream( writer );
			}
			catch ( Exception )
			{
				throw;
			}
		}

		public override void ParseBinaryStream( System.IO.BinaryReader reader, Int32 count )
		{
			try
			{
				// The file name is the entire payload. UnPack replaces the field that the default
				// constructor created.
				Globals.UnPack<TStringA>( reader, out scanHeaderFileName );
				Parsed = ParsedStatus.Complete;
			}
			catch ( Exception )
			{
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}

	}
	#endregion

	#region EstimateScanTimePolygonalFrameAngularResolution
	/// <summary>
	/// Has the same payload as the polygonal start request, but uses id 18 and gets a ScanProgress
	/// estimate back instead of a file name.
	/// </summary>
	[Request]
	internal class EstimateScanTimePolygonalRequest : DeviceRequest<EstimateScanTimePolygonalRequest>
	{
		private ScanResolution angularResolution; // Resolution of the scan.
		private PointFormat pointFormat;
		private TArray<DualAxisValue> vertices; // List of the vertices of a polygon used for scanning

		public const byte PolygonalEstimateCommandId = 18;

		#region Constructors
		public EstimateScanTimePolygonalRequest()
		{
			angularResolution = (ScanResolution)0;
			pointFormat = (PointFormat)0;
			vertices = new TArray<DualAxisValue>();
		}

		public EstimateScanTimePolygonalRequest( ScanResolution resolution, PointFormat pointFormat, TArray<DualAxisValue> vertices )
		{
			this.angularResolution = resolution;
			this.pointFormat = pointFormat;
			this.vertices = vertices;
		}
		#endregion

		public ScanResolution Resolution
		{
			get
			{
				return angularResolution;
			}
			set
			{
				angularResolution = value;
			}
		}

		public PointFormat PointFormat
		{
			get
			{
				return pointFormat;
			}
			set
			{
				pointFormat = value;
			}
		}

		public DualAxisValue[] Vertices
		{
			get
			{
				return (DualAxisValue[])vertices;
			}
			set
			{
				vertices = (TArray<DualAxisValue>)value;
			}
		}

		[DefaultValue( false )]
		public override bool IsInternal
		{
			get
			{ return false; }
		}

		public override byte Func_Id
		{
			get
			{ return PolygonalEstimateCommandId; }
		}

		public override string Func_Name
		{
			get
			{ return "EstimateScanTimePolygonalFrameAngularResolution"; }
		}

		public override byte Func_InterfaceId
		{
			// Resolution, format and vertices are written by ToBinaryStream below, in the same
			// order as the polygonal start request with the same fields.
			get
			{ return 14; }
		}

		public override TU16 DefaultTimeOut
		{
			get
			{ return 5; }
		}

		/// <summary>
		/// Writes the same three steps as the polygonal start request. The two requests differ on
		/// the wire only by their command id.
		/// </summary>
		public override void ToBinaryStream( System.IO.BinaryWriter writer )
		{
 			try
			{
				CalrivoSerializeRoot.WriteEnum(  angularResolution, writer);
				CalrivoSerializeRoot.WriteEnum(  pointFormat, writer);
				vertices.ToBinaryStream( writer );
			}
			catch (Exception)
			{
				throw;
			}
		}
	}
	#endregion // request

	#region response
	/// <summary>
	/// Has the same shape as the rectangular estimate reply: one ScanProgress, read and written on
	/// its own.
	/// </summary>
	[Response]
	internal class EstimateScanTimePolygonalResponse : DeviceResponse<EstimateScanTimePolygonalResponse>
	{
		private ScanProgress estimation;

		public const byte PolygonalEstimateResponseId = 18;

		#region Constructors
		public EstimateScanTimePolygonalResponse()
		{
			estimation = new ScanProgress();
		}

		public EstimateScanTimePolygonalResponse( ScanProgress estimation )
		{
			this.estimation = estimation;
		}
		#endregion

		public ScanProgress Estimation
		{
			get
			{
				return estimation;
			}
			set
			{
				estimation = value;
			}
		}

		[DefaultValue( false )]
		public override bool IsInternal
		{
			get
			{ return false; }
		}

		public override byte Func_Id
		{
			get
			{ return PolygonalEstimateResponseId; }
		}

		public override string Func_Name
		{
			get
			{ return "EstimateScanTimePolygonalFrameAngularResolution"; }
		}

		public override byte Func_InterfaceId
		{
			get
			{ return 14; }
		}

		public override TU16 DefaultTimeOut
		{
			get
			{ return 5; }
		}

		public override void ToBinaryStream( System.IO.BinaryWriter writer )
		{
			try
			{
				estimation.ToBinaryStream( writer );
			}
			catch ( Exception )
			{
				throw;
			}
		}

		public override void ParseBinaryStream( System.IO.BinaryReader reader, Int32 count )
		{
			try
			{
				Globals.UnPack<ScanProgress>( reader, out estimation );
				Parsed = ParsedStatus.Complete;
			}
			catch ( Exception )
			{
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}

	}
	#endregion

	#region Get Instrument Limits
	/// <summary>
	/// Marked Obsolete, with an empty payload and id 19. Its name ends in 2 and its reply's name
	/// ends in 3, and both are used as they stand.
	/// </summary>
	[Obsolete]
	[Request]
	internal class GetInstrumentLimitsRequest2 : DeviceRequest<GetInstrumentLimitsRequest2>
	{
		public const byte InstrumentLimitsCommandId = 19;

		#region Constructors
		public GetInstrumentLimitsRequest2()
		{
		}
		#endregion
		[DefaultValue( false )]
		public override bool IsInternal
		{
			get
			{ return false; }
		}

		public override byte Func_Id
		{
			get
			{ return InstrumentLimitsCommandId; }
		}

		public override string Func_Name
		{
			get
			{ return "GetInstrumentLimits"; }
		}

		public override byte Func_InterfaceId
		{
			get
			{ return 14; }
		}

		public override TU16 DefaultTimeOut
		{
			get
			{ return 0; }
		}

		public override void ToBinaryStream( System.IO.BinaryWriter writer )
		{
		}

		public override void ParseBinaryStream( System.IO.BinaryReader reader, Int32 count )
		{
			try
			{
				Parsed = ParsedStatus.Complete;
			}
			catch ( Exception )
			{
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}

	}
	#endregion // request

	#region response
	/// <summary>
	/// Holds four TD64 limits, two position limits and two scan limits for the F1 and F2 axes, in
	/// the order the wire carries them.
	/// </summary>
	[Obsolete]
	[Response]
	internal class GetInstrumentLimitsResponse3 : DeviceResponse<GetInstrumentLimitsResponse3>
	{
		private TD64 f1PositionLimit; // F1 position limit
		private TD64 f2PositionLimit; // F2 position limit
		private TD64 f1ScanLimit; // F1 scan limit
		private TD64 f2ScanLimit; // F2 scan limit

		public const byte InstrumentLimitsResponseId = 19;

		#region Constructors
		public GetInstrumentLimitsResponse3()
		{
			// Each limit starts as a new TD64, so ToBinaryStream can serialize a reply that has
			// not been parsed.
			f1PositionLimit = new TD64();
			f2PositionLimit = new TD64();
			f1ScanLimit = new TD64();
			f2ScanLimit = new TD64();
		}

		public GetInstrumentLimitsResponse3( TD64 f1PositionLimit, TD64 f2PositionLimit, TD64 f1ScanLimit, TD64 f2ScanLimit )
		{
			this.f1PositionLimit = f1PositionLimit;
			this.f2PositionLimit = f2PositionLimit;
			this.f1ScanLimit = f1ScanLimit;
			this.f2ScanLimit = f2ScanLimit;
		}
		#endregion

		public TD64 F1PositionLimit
		{
			get
			{
				return f1PositionLimit;
			}
			set
			{
				f1PositionLimit = value;
			}
		}

		public TD64 F2PositionLimit
		{
			get
			{
				return f2PositionLimit;
			}
			set
			{
				f2PositionLimit = value;
			}
		}

		public TD64 F1ScanLimit
		{
			get
			{
				return f1ScanLimit;
			}
			set
			{
				f1ScanLimit = value;
			}
		}

		public TD64 F2ScanLimit
		{
			get
			{
				return f2ScanLimit;
			}
			set
			{
				f2ScanLimit = value;
			}
		}

		[DefaultValue( false )]
		public override bool IsInternal
		{
			get
			{ return false; }
		}

		public override byte Func_Id
		{
			get
			{ return InstrumentLimitsResponseId; }
		}

		public override string Func_Name
		{
			get
			{ return "GetInstrumentLimits"; }
		}

		public override byte Func_InterfaceId
		{
			get
			{ return 14; }
		}

		public override TU16 DefaultTimeOut
		{
			get
			{ return 0; }
		}

		/// <summary>
		/// The four values have the same type. Swapping two write lines here, or two read lines in
		/// ParseBinaryStream, would silently swap limits rather than fail.
		/// </summary>
		public override void ToBinaryStream( System.IO.BinaryWriter writer )
		{
			try
			{
				((DeviceValueType)f1PositionLimit).ToBinaryStream( writer );
				((DeviceValueType)f2PositionLimit).ToBinaryStream( writer );
				((DeviceValueType)f1ScanLimit).ToBinaryStream( writer );
				((DeviceValueType)f2ScanLimit).ToBinaryStream( writer );
			}
			catch ( Exception )
			{
				throw;
			}
		}

		public override void ParseBinaryStream( System.IO.BinaryReader reader, Int32 count )
		{
			try
			{
				// The read order must match the write order: F1 position, F2 position, F1 scan,
				// then F2 scan. If the third read fails, the first two fields already hold new
				// values.
				Globals.UnPack<TD64>( reader, out f1PositionLimit );
				Globals.UnPack<TD64>( reader, out f2PositionLimit );
				Globals.UnPack<TD64>( reader, out f1ScanLimit );
				Globals.UnPack<TD64>( reader, out f2ScanLimit );
				Parsed = ParsedStatus.Complete;
			}
			catch ( Exception )
			{
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}

	}
	#endregion

	#region Get Current Active Target
	/// <summary>
	/// Has an empty payload and id 23. The reply carries the active target enum.
	/// </summary>
	[Request]
	internal class GetActiveTargetRequest : DeviceRequest<GetActiveTargetRequest>
	{
		public const byte ActiveTargetCommandId = 23;

		#region Constructors
		public GetActiveTargetRequest()
		{
		}
		#endregion

		[DefaultValue( false )]
		public override bool IsInternal
		{
			get
			{ return false; }
		}

		public override byte Func_Id
		{
			get
			{ return ActiveTargetCommandId; }
		}

		public override string Func_Name
		{
			// The request and the response return the same string, with its lowercase t, so they
			// keep the same name.
			get
			{ return "GetActivetarget"; }
		}

		public override byte Func_InterfaceId
		{
			get
			{ return 14; }
		}

		public override TU16 DefaultTimeOut
		{
			get
			{ return 0; }
		}

		public override void ToBinaryStream( System.IO.BinaryWriter writer )
		{
		}

		public override void ParseBinaryStream( System.IO.BinaryReader reader, Int32 count )
		{
			try
			{
				Parsed = ParsedStatus.Complete;
			}
			catch ( Exception )
			{
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}

	}
	#endregion // request

	#region response
	/// <summary>
	/// Carries a single ActiveTarget enum, written and read with the same enum helpers as the scan
	/// resolution.
	/// </summary>
	[Response]
	internal class GetActiveTargetResponse : DeviceResponse<GetActiveTargetResponse>
	{
		private ActiveTarget activeTarget; // Active target value.

		public const byte ActiveTargetResponseId = 23;

		#region Constructors
		/// <summary>
		/// Defaults to ActiveTarget.Brasatec, not to enum value 0, until a reply has been parsed.
		/// </summary>
		public GetActiveTargetResponse()
		{
			activeTarget = ActiveTarget.Brasatec;
		}

		public GetActiveTargetResponse( ActiveTarget activeTarget )
		{
			this.activeTarget = activeTarget;
		}
		#endregion

		public ActiveTarget CurrentTarget
		{
			get
			{
				return activeTarget;
			}
			set
			{
				activeTarget = value;
			}
		}

		[DefaultValue( false )]
		public override bool IsInternal
		{
			get
			{ return false; }
		}

		public override byte Func_Id
		{
			get
			{ return ActiveTargetResponseId; }
		}

		public override string Func_Name
		{
			get
			{ return "GetActivetarget"; }
		}

		public override byte Func_InterfaceId
		{
			get
			{ return 14; }
		}

		public override TU16 DefaultTimeOut
		{
			get
			{ return 0; }
		}

		public override void ToBinaryStream( System.IO.BinaryWriter writer )
		{
 			try
			{
				// The entire payload is this one enum value.
				CalrivoSerializeRoot.WriteEnum(  activeTarget, writer);
			}
			catch (Exception)
			{
				throw;
			}
		}

		public override void ParseBinaryStream( System.IO.BinaryReader reader, Int32 count )
		{
			try
			{
				// The generic read returns the value, and the cast turns it into ActiveTarget
				// before storing it.
				activeTarget = (ActiveTarget)CalrivoSerializeRoot.ReadEnum<ActiveTarget>(reader);
				Parsed = ParsedStatus.Complete;
			}
			catch ( Exception )
			{
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}

	}
	#endregion

	#region Turn to Horizontal Angle
	/// <summary>
	/// Carries a horizontal angle and an accuracy, both TD64, with id 24. Its Func_Name is the
	/// short form "TurnToHa".
	/// </summary>
	[Request]
	internal class TurnToHorizontalAngleRequest : DeviceRequest<TurnToHorizontalAngleRequest>
	{
		private TD64 hAngle; // Horizontal angle
		private TD64 accuracy; // Horizontal angular accuracy

		public const byte TurnToHorizontalAngleCommandId = 24;

		#region Constructors
		public TurnToHorizontalAngleRequest()
		{
			// Both values start as fresh TD64 objects, so a default-built request serializes
			// without a null value.
			hAngle = new TD64();
			accuracy = new TD64();
		}

		public TurnToHorizontalAngleRequest( TD64 hAngle, TD64 accuracy )
		{
			this.hAngle = hAngle;
			this.accuracy = accuracy;
		}
		#endregion

		#region Properties
		public TD64 HAngle
		{
			get
			{
				return hAngle;
			}
			set
			{
				hAngle = value;
			}
		}
		public TD64 Accuracy
		{
			get
			{
				return accuracy;
			}
			set
			{
				accuracy = value;
			}
		}
		#endregion

		[DefaultValue( false )]
		public override bool IsInternal
		{
			get
			{ return false; }
		}

		public override byte Func_Id
		{
			get
			{ return TurnToHorizontalAngleCommandId; }
		}

		public override string Func_Name
		{
			get
			{ return "TurnToHa"; }
		}

		public override byte Func_InterfaceId
		{
			get
			{ return 14; }
		}

		public override TU16 DefaultTimeOut
		{
			get
			{ return 0; }
		}

		/// <summary>
		/// Writes the angle first and then the accuracy. Because both are TD64, swapping the two
		/// lines would change the meaning without any error.
		/// </summary>
		public override void ToBinaryStream( System.IO.BinaryWriter writer )
		{
			try
			{
				((DeviceValueType)hAngle).ToBinaryStream( writer );
				((DeviceValueType)accuracy).ToBinaryStream( writer );
			}
			catch ( Exception )
			{
				throw;
			}
		}
	}
	#endregion // request
}
