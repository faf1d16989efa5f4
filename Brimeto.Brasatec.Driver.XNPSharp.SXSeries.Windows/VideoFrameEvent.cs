/*
 * Defines message types for device interface 27 that carry video frames and the requests that ask
 * for them. The server-side events, VideoFrameEvent and VideoFrame2Event, hold camera, frame
 * counters, fragment position, acquisition and exposure settings, a data blob and a result status.
 * The client-side events, IssueVideoFrame2Event and IssueVideoFrame3Event, carry quality,
 * compression toggle, camera and an issue frame id, and VideoFrame2Event carries the same TU32
 * IssueFrameId field. VideoFrame2Event has its own read and write code with a fixed field order,
 * and IssueVideoFrame3Event has only a writer.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Core.XnpProtocol;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	/// <summary>
	/// Server event reported as function 3 on interface 27. Unlike VideoFrame2Event, it has no
	/// ToBinaryStream or ParseBinaryStream override of its own, and it has no IssueFrameId or
	/// MovementStatus.
	/// </summary>
	[DeviceEvent]
	[Obsolete]
	internal class VideoFrameEvent : DeviceEventFromServer<VideoFrameEvent>
	{
		/// <summary>
		/// Repeats the value that Func_Id returns, so change both together or code that matches on
		/// the constant will disagree with the instance.
		/// </summary>
		public const byte FrameFuncId = 3;

		private Sensor _cameraId;

		private TU32 _frameNumber;

		private TU32 _timestamp;

		private TU8 _fragmentNumber;

		private TU8 _totalFragments;

		private ImageAcquisitionSettings _imgProperties;

		private ExposureSettings2 _exposureSettings;

		private TBlob _data;

		private RequestStatus _eventResult;

		public Sensor CameraId
		{
			get
			{
				return _cameraId;
			}
			set
			{
				_cameraId = value;
			}
		}

		public TU32 FrameNumber
		{
			get
			{
				return _frameNumber;
			}
			set
			{
				_frameNumber = value;
			}
		}

		public TU32 Timestamp
		{
			get
			{
				return _timestamp;
			}
			set
			{
				_timestamp = value;
			}
		}

		public TU8 FragmentNumber
		{
			get
			{
				return _fragmentNumber;
			}
			set
			{
				_fragmentNumber = value;
			}
		}

		public TU8 TotalFragments
		{
			get
			{
				return _totalFragments;
			}
			set
			{
				_totalFragments = value;
			}
		}

		public ImageAcquisitionSettings ImgProperties
		{
			get
			{
				return _imgProperties;
			}
			set
			{
				_imgProperties = value;
			}
		}

		public ExposureSettings2 ExposureSettings
		{
			get
			{
				return _exposureSettings;
			}
			set
			{
				_exposureSettings = value;
			}
		}

		public TBlob Data
		{
			get
			{
				return _data;
			}
			set
			{
				_data = value;
			}
		}

		public RequestStatus EventResult
		{
			get
			{
				return _eventResult;
			}
			set
			{
				_eventResult = value;
			}
		}

		public override byte Func_Id => 3;

		[DefaultValue(false)]
		public override bool IsInternal => false;

		public override string Func_Name => "VideoFrame";

		public override byte Func_InterfaceId => 27;

		/// <summary>
		/// Sets EventResult to Failed and CameraId to Sensor.None, so a fresh instance reports
		/// failure until a caller or a parse sets real values.
		/// </summary>
		public VideoFrameEvent()
		{
			_cameraId = Sensor.None;
			_frameNumber = new TU32();
			_timestamp = new TU32();
			_fragmentNumber = new TU8();
			_totalFragments = new TU8();
			_imgProperties = new ImageAcquisitionSettings();
			_exposureSettings = new ExposureSettings2();
			_data = new TBlob();
			_eventResult = RequestStatus.Failed;
		}

		/// <summary>
		/// Stores each argument as given, with no validation or copying of the settings or blob
		/// objects.
		/// </summary>
		public VideoFrameEvent(Sensor cameraId, TU32 frameNumber, TU32 timestamp, TU8 fragmentNumber, TU8 totalFragments, ImageAcquisitionSettings imgProperties, ExposureSettings2 exposureSettings, TBlob data, RequestStatus eventResult)
		{
			_cameraId = cameraId;
			_frameNumber = frameNumber;
			_timestamp = timestamp;
			_fragmentNumber = fragmentNumber;
			_totalFragments = totalFragments;
			_imgProperties = imgProperties;
			_exposureSettings = exposureSettings;
			_data = data;
			_eventResult = eventResult;
		}
	}

	/// <summary>
	/// Client event sent as function 1 on interface 27, with the same four fields and defaults as
	/// IssueVideoFrame3Event.
	/// </summary>
	[Obsolete]
	[ClientEvent]
	internal class IssueVideoFrame2Event : DeviceEventFromClient<IssueVideoFrame2Event>
	{
		/// <summary>
		/// Must stay equal to Func_Id, which also returns 1.
		/// </summary>
		public const byte IssueFuncId = 1;

		private TU8 _quality;

		private Toggle _compressionType;

		private Sensor _cameraId;

		private TU32 _issueFrameId;

		public TU8 Quality
		{
			get
			{
				return _quality;
			}
			set
			{
				_quality = value;
			}
		}

		public Toggle CompressionType
		{
			get
			{
				return _compressionType;
			}
			set
			{
				_compressionType = value;
			}
		}

		public Sensor CameraId
		{
			get
			{
				return _cameraId;
			}
			set
			{
				_cameraId = value;
			}
		}

		public TU32 IssueFrameId
		{
			get
			{
				return _issueFrameId;
			}
			set
			{
				_issueFrameId = value;
			}
		}

		public override byte Func_Id => 1;

		[DefaultValue(false)]
		public override bool IsInternal => false;

		public override string Func_Name => "IssueVideoFrame2";

		public override byte Func_InterfaceId => 27;

		/// <summary>
		/// Quality and IssueFrameId start as new zero-argument TU8 and TU32 instances, and
		/// compression starts Disabled.
		/// </summary>
		public IssueVideoFrame2Event()
		{
			_quality = new TU8();
			_compressionType = Toggle.Disabled;
			_cameraId = Sensor.None;
			_issueFrameId = new TU32();
		}

		public IssueVideoFrame2Event(TU8 quality, Toggle compressionType, Sensor cameraId, TU32 issueFrameId)
		{
			_quality = quality;
			_compressionType = compressionType;
			_cameraId = cameraId;
			_issueFrameId = issueFrameId;
		}

	}

	/// <summary>
	/// Server event reported as function 4 on interface 27. It extends the VideoFrameEvent layout
	/// with a leading IssueFrameId and a trailing MovementStatus, and it defines its own wire
	/// format in both directions.
	/// </summary>
	[DeviceEvent]
	[Obsolete]
	internal class VideoFrame2Event : DeviceEventFromServer<VideoFrame2Event>
	{
		/// <summary>
		/// Must stay equal to Func_Id, which also returns 4.
		/// </summary>
		public const byte VideoFrame2FuncId = 4;

		private TU32 _issueFrameId;

		private Sensor _cameraId;

		private TU32 _frameNumber;

		private TU32 _timestamp;

		private TU8 _fragmentNumber;

		private TU8 _totalFragments;

		private ImageAcquisitionSettings _imgProperties;

		private ExposureSettings2 _exposureSettings;

		private TBlob _data;

		private RequestStatus _eventResult;

		private MovementStatus _movementStatus;

		public TU32 IssueFrameId
		{
			get
			{
				return _issueFrameId;
			}
			set
			{
				_issueFrameId = value;
			}
		}

		public Sensor CameraId
		{
			get
			{
				return _cameraId;
			}
			set
			{
				_cameraId = value;
			}
		}

		public TU32 FrameNumber
		{
			get
			{
				return _frameNumber;
			}
			set
			{
				_frameNumber = value;
			}
		}

		public TU32 Timestamp
		{
			get
			{
				return _timestamp;
			}
			set
			{
				_timestamp = value;
			}
		}

		public TU8 FragmentNumber
		{
			get
			{
				return _fragmentNumber;
			}
			set
			{
				_fragmentNumber = value;
			}
		}

		public TU8 TotalFragments
		{
			get
			{
				return _totalFragments;
			}
			set
			{
				_totalFragments = value;
			}
		}

		public ImageAcquisitionSettings ImgProperties
		{
			get
			{
				return _imgProperties;
			}
			set
			{
				_imgProperties = value;
			}
		}

		public ExposureSettings2 ExposureSettings
		{
			get
			{
				return _exposureSettings;
			}
			set
			{
				_exposureSettings = value;
			}
		}

		public TBlob Data
		{
			get
			{
				return _data;
			}
			set
			{
				_data = value;
			}
		}

		public RequestStatus EventResult
		{
			get
			{
				return _eventResult;
			}
			set
			{
				_eventResult = value;
			}
		}

		public MovementStatus MovementStatus
		{
			get
			{
				return _movementStatus;
			}
			set
			{
				_movementStatus = value;
			}
		}

		public override byte Func_Id => 4;

		[DefaultValue(false)]
		public override bool IsInternal => false;

		public override string Func_Name => "VideoFrame2";

		public override byte Func_InterfaceId => 27;

		/// <summary>
		/// Defaults are EventResult Failed and MovementStatus Standby, which is what a reader sees
		/// if ParseBinaryStream is never called.
		/// </summary>
		public VideoFrame2Event()
		{
			_issueFrameId = new TU32();
			_cameraId = Sensor.None;
			_frameNumber = new TU32();
			_timestamp = new TU32();
			_fragmentNumber = new TU8();
			_totalFragments = new TU8();
			_imgProperties = new ImageAcquisitionSettings();
			_exposureSettings = new ExposureSettings2();
			_data = new TBlob();
			_eventResult = RequestStatus.Failed;
			_movementStatus = MovementStatus.Standby;
		}

		public VideoFrame2Event(TU32 issueFrameId, Sensor cameraId, TU32 frameNumber, TU32 timestamp, TU8 fragmentNumber, TU8 totalFragments, ImageAcquisitionSettings imgProperties, ExposureSettings2 exposureSettings, TBlob data, RequestStatus eventResult, MovementStatus movementStatus)
		{
			_issueFrameId = issueFrameId;
			_cameraId = cameraId;
			_frameNumber = frameNumber;
			_timestamp = timestamp;
			_fragmentNumber = fragmentNumber;
			_totalFragments = totalFragments;
			_imgProperties = imgProperties;
			_exposureSettings = exposureSettings;
			_data = data;
			_eventResult = eventResult;
			_movementStatus = movementStatus;
		}

		/// <summary>
		/// Writes eleven fields in declaration order, from IssueFrameId first to MovementStatus
		/// last. ParseBinaryStream reads the same sequence, so reordering, adding or removing a
		/// field in one method without the other misaligns every later field on the wire.
		/// </summary>
		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				((DeviceValueType)IssueFrameId).ToBinaryStream(writer);
				// Enum fields go through CalrivoSerializeRoot.WriteEnum, while the TU8, TU32 and
				// TBlob values are cast to DeviceValueType so that their own serializer writes
				// them.
				CalrivoSerializeRoot.WriteEnum<Sensor>(CameraId, writer);
				((DeviceValueType)FrameNumber).ToBinaryStream(writer);
				((DeviceValueType)Timestamp).ToBinaryStream(writer);
				((DeviceValueType)FragmentNumber).ToBinaryStream(writer);
				((DeviceValueType)TotalFragments).ToBinaryStream(writer);
				// The settings objects serialize themselves, so their byte length depends on those
				// types and not on this method.
				ImgProperties.ToBinaryStream(writer);
				ExposureSettings.ToBinaryStream(writer);
				((DeviceValueType)Data).ToBinaryStream(writer);
				// The two status enums come last, so a reader must consume the whole data blob
				// before it can reach them.
				CalrivoSerializeRoot.WriteEnum<RequestStatus>(EventResult, writer);
				CalrivoSerializeRoot.WriteEnum<MovementStatus>(MovementStatus, writer);
			}
			catch (Exception)
			{
				throw;
			}
		}

		/// <summary>
		/// Rebuilds every field from the reader in the same order that ToBinaryStream writes them,
		/// assigning the backing fields directly instead of going through the property setters.
		/// </summary>
		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				// Each UnPack call writes straight into its field through the out argument, which
				// replaces the object that the constructor put there.
				Globals.UnPack<TU32>(reader, out _issueFrameId);
				// ReadEnum's result is cast to the enum type, so the value is not checked against
				// the named members of Sensor here.
				_cameraId = (Sensor)CalrivoSerializeRoot.ReadEnum<Sensor>(reader);
				Globals.UnPack<TU32>(reader, out _frameNumber);
				Globals.UnPack<TU32>(reader, out _timestamp);
				Globals.UnPack<TU8>(reader, out _fragmentNumber);
				Globals.UnPack<TU8>(reader, out _totalFragments);
				Globals.UnPack<ImageAcquisitionSettings>(reader, out _imgProperties);
				Globals.UnPack<ExposureSettings2>(reader, out _exposureSettings);
				Globals.UnPack<TBlob>(reader, out _data);
				_eventResult = (RequestStatus)CalrivoSerializeRoot.ReadEnum<RequestStatus>(reader);
				_movementStatus = (MovementStatus)CalrivoSerializeRoot.ReadEnum<MovementStatus>(reader);
				// Marked Complete only after the final enum read succeeds, so a partial read never
				// reports success.
				Parsed = ParsedStatus.Complete;
			}
			catch (Exception)
			{
				// On any failure the event is flagged Failed and the exception is rethrown. Fields
				// read before the failing step already hold new values, and later fields keep
				// their previous ones.
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}

	/// <summary>
	/// Client event sent as function 5 on interface 27. It has the same fields as
	/// IssueVideoFrame2Event but is not marked Obsolete and has its own writer.
	/// </summary>
	[ClientEvent]
	internal class IssueVideoFrame3Event : DeviceEventFromClient<IssueVideoFrame3Event>
	{
		/// <summary>
		/// Must stay equal to Func_Id, which also returns 5.
		/// </summary>
		public const byte IssueVideoFrame3FuncId = 5;

		private TU8 _quality;

		private Toggle _compressionType;

		private Sensor _cameraId;

		private TU32 _issueFrameId;

		public TU8 Quality
		{
			get
			{
				return _quality;
			}
			set
			{
				_quality = value;
			}
		}

		public Toggle CompressionType
		{
			get
			{
				return _compressionType;
			}
			set
			{
				_compressionType = value;
			}
		}

		public Sensor CameraId
		{
			get
			{
				return _cameraId;
			}
			set
			{
				_cameraId = value;
			}
		}

		public TU32 IssueFrameId
		{
			get
			{
				return _issueFrameId;
			}
			set
			{
				_issueFrameId = value;
			}
		}

		public override byte Func_Id => 5;

		[DefaultValue(false)]
		public override bool IsInternal => false;

		public override string Func_Name => "IssueVideoFrame3";

		public override byte Func_InterfaceId => 27;

		/// <summary>
		/// Defaults match IssueVideoFrame2Event: compression Disabled, camera Sensor.None, and new
		/// TU8 and TU32 counters.
		/// </summary>
		public IssueVideoFrame3Event()
		{
			_quality = new TU8();
			_compressionType = Toggle.Disabled;
			_cameraId = Sensor.None;
			_issueFrameId = new TU32();
		}

		public IssueVideoFrame3Event(TU8 quality, Toggle compressionType, Sensor cameraId, TU32 issueFrameId)
		{
			_quality = quality;
			_compressionType = compressionType;
			_cameraId = cameraId;
			_issueFrameId = issueFrameId;
		}

		/// <summary>
		/// Writes Quality, CompressionType, CameraId and IssueFrameId in that order. The two enums
		/// go through WriteEnum, and the numeric values use their DeviceValueType serializer.
		/// </summary>
		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				((DeviceValueType)Quality).ToBinaryStream(writer);
				// The compression toggle is written as an enum right after the one-byte-typed
				// Quality, so its encoded size depends on WriteEnum for Toggle.
				CalrivoSerializeRoot.WriteEnum<Toggle>(CompressionType, writer);
				CalrivoSerializeRoot.WriteEnum<Sensor>(CameraId, writer);
				((DeviceValueType)IssueFrameId).ToBinaryStream(writer);
			}
			catch (Exception)
			{
				throw;
			}
		}
	}
}
