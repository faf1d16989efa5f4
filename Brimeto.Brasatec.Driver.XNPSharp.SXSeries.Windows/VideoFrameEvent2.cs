/*
 * Describes one video frame event from the server: issuing frame id, sensor, frame number,
 * timestamp, fragment position, camera image and exposure settings, image bytes, a result status
 * and a movement status. ToBinaryStream writes these eleven fields in that order, and
 * ParseBinaryStream reads them in the same order, so that sequence is the wire layout. Unlike the
 * request and response classes, it is not marked obsolete and does not override DefaultTimeOut. It
 * identifies itself with Func_Id 6 on interface 0x1B, the interface the StartVideo and
 * CaptureImageManual messages also use.
 */
using System;
using System.IO;
using System.ComponentModel;
using Brimeto.Types;
using Brimeto.Types.Devices;
using Brimeto.Core.FileTransfer;
using Brimeto.Core.XnpProtocol;
using Brimeto.Core.CommonTypes;

namespace DeviceMessages
{
	[DeviceEvent()]
	internal class VideoFrameEvent2 : DeviceEventFromServer<VideoFrameEvent2>
	{
		private TU32 issueFrameId;
		private Sensor cameraId;
		private TU32 frameNumber;
		private TU32 timestamp;
		/// <summary>
		/// This field and totalFragments are carried as given; this class neither compares them nor
		/// joins fragments.
		/// </summary>
		private TU8 fragmentNumber;
		private TU8 totalFragments;
		private CameraImageSettings frameProperties;
		private ExposureSettings2 exposureSettings;
		private TBlob imageData;
		/// <summary>
		/// Defaults to RequestStatus.Ok, so a default-built event reports success until a value is
		/// set or parsed.
		/// </summary>
		private RequestStatus eventResult;
		private MovementStatus movementStatus;
		/// <summary>
		/// Returned by Func_Id; it differs from the 1 and 2 used by the capture and start-video
		/// messages on the same interface.
		/// </summary>
		public const byte VideoFrameCode = 6;

		/// <summary>
		/// Fills every field with a new instance or a named enum value, so a default-built event
		/// can be serialized without null fields.
		/// </summary>
		public VideoFrameEvent2()
		{
			issueFrameId = new TU32();
			cameraId = Sensor.None;
			frameNumber = new TU32();
			timestamp = new TU32();
			fragmentNumber = new TU8();
			totalFragments = new TU8();
			frameProperties = new CameraImageSettings();
			exposureSettings = new ExposureSettings2();
			imageData = new TBlob();
			eventResult = RequestStatus.Ok;
			movementStatus = MovementStatus.Stopped;
		}

		/// <summary>
		/// imgProperties is stored as frameProperties and data as imageData. All eleven values are
		/// kept as passed, in the same order they go on the wire.
		/// </summary>
		public VideoFrameEvent2(TU32 issueFrameId, Sensor cameraId, TU32 frameNumber, TU32 timestamp, TU8 fragmentNumber, TU8 totalFragments, CameraImageSettings imgProperties, ExposureSettings2 exposureSettings, TBlob data, RequestStatus eventResult, MovementStatus movementStatus)
		{
			this.issueFrameId = issueFrameId;
			this.cameraId = cameraId;
			this.frameNumber = frameNumber;
			this.timestamp = timestamp;
			this.fragmentNumber = fragmentNumber;
			this.totalFragments = totalFragments;
			this.frameProperties = imgProperties;
			this.exposureSettings = exposureSettings;
			this.imageData = data;
			this.eventResult = eventResult;
			this.movementStatus = movementStatus;
		}

		public TU32 IssueFrameId
		{
			get
			{
				return issueFrameId;
			}
			set
			{
				issueFrameId = value;
			}
		}

		public Sensor CameraId
		{
			get
			{
				return cameraId;
			}
			set
			{
				cameraId = value;
			}
		}

		public TU32 FrameNumber
		{
			get
			{
				return frameNumber;
			}
			set
			{
				frameNumber = value;
			}
		}

		public TU32 Timestamp
		{
			get
			{
				return timestamp;
			}
			set
			{
				timestamp = value;
			}
		}

		public TU8 FragmentNumber
		{
			get
			{
				return fragmentNumber;
			}
			set
			{
				fragmentNumber = value;
			}
		}

		public TU8 TotalFragments
		{
			get
			{
				return totalFragments;
			}
			set
			{
				totalFragments = value;
			}
		}

		public CameraImageSettings FrameProperties
		{
			get
			{
				return frameProperties;
			}
			set
			{
				frameProperties = value;
			}
		}

		public ExposureSettings2 ExposureSettings
		{
			get
			{
				return exposureSettings;
			}
			set
			{
				exposureSettings = value;
			}
		}

		public TBlob ImageData
		{
			get
			{
				return imageData;
			}
			set
			{
				imageData = value;
			}
		}

		public RequestStatus EventResult
		{
			get
			{
				return eventResult;
			}
			set
			{
				eventResult = value;
			}
		}

		public MovementStatus MovementStatus
		{
			get
			{
				return movementStatus;
			}
			set
			{
				movementStatus = value;
			}
		}

		public override byte Func_Id
		{
			get
			{
				return VideoFrameCode;
			}
		}

		/// <summary>
		/// Both status enums come after the image blob, so a reader must consume the entire blob
		/// before it reaches eventResult and movementStatus.
		/// </summary>
		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				///Write all members
				/// IssueFrameId
				issueFrameId.ToBinaryStream(writer);

				/// CameraId
				CalrivoSerializeRoot.WriteEnum<Sensor>(cameraId, writer);

				/// FrameNumber
				frameNumber.ToBinaryStream(writer);

				/// Timestamp
				timestamp.ToBinaryStream(writer);

				/// FragmentNumber
				fragmentNumber.ToBinaryStream(writer);

				/// TotalFragments
				totalFragments.ToBinaryStream(writer);

				/// ImgProperties
				frameProperties.ToBinaryStream(writer);

				/// ExposureSettings
				exposureSettings.ToBinaryStream(writer);

				/// Data
				imageData.ToBinaryStream(writer);

				/// EventResult
				CalrivoSerializeRoot.WriteEnum<RequestStatus>(eventResult, writer);

				/// MovementStatus
				CalrivoSerializeRoot.WriteEnum<MovementStatus>(movementStatus, writer);

			}
			catch (Exception ex)
			{
				throw;
			}
		}

		[System.ComponentModel.DefaultValue(false)]
		public override bool IsInternal
		{
			get
			{
				return false;
			}
		}

		/// <summary>
		/// Mirrors ToBinaryStream field for field. If any step throws, for example in the blob, the
		/// fields read before it already hold new values, Parsed becomes Failed and the exception
		/// is rethrown.
		/// </summary>
		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				///Read all members
				/// IssueFrameId
				Globals.UnPack<TU32>(reader, out issueFrameId);

				/// CameraId
				cameraId = (Sensor)CalrivoSerializeRoot.ReadEnum<Sensor>(reader);

				/// FrameNumber
				Globals.UnPack<TU32>(reader, out frameNumber);

				/// Timestamp
				Globals.UnPack<TU32>(reader, out timestamp);

				/// FragmentNumber
				Globals.UnPack<TU8>(reader, out fragmentNumber);

				/// TotalFragments
				Globals.UnPack<TU8>(reader, out totalFragments);

				/// ImgProperties
				Globals.UnPack<CameraImageSettings>(reader, out frameProperties);

				/// ExposureSettings
				Globals.UnPack<ExposureSettings2>(reader, out exposureSettings);

				/// Data
				Globals.UnPack<TBlob>(reader, out imageData);

				/// EventResult
				eventResult = (RequestStatus)CalrivoSerializeRoot.ReadEnum<RequestStatus>(reader);

				/// MovementStatus
				movementStatus = (MovementStatus)CalrivoSerializeRoot.ReadEnum<MovementStatus>(reader);

				// Reached only after all eleven fields, including both trailing status enums, were
				// read.
				Parsed = ParsedStatus.Complete;

				return;
			}
			catch (Exception ex)
			{
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}

		/// <summary>
		/// The reported name is the literal "VideoFrame3", independent of the class name.
		/// </summary>
		public override string Func_Name
		{
			get
			{
				return "VideoFrame3";
			}
		}

		public override byte Func_InterfaceId
		{
			get
			{
				return 0x1B;
			}
		}
	}
}
