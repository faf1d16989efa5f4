/*
 * Runs panorama capture on an instrument sensor: it offers panorama capture parameters, turns the
 * chosen frame into either a polygon or a pair of corner angles, and starts, estimates or cancels
 * the panorama on the instrument. StartPanorama and StopPanorama send their command and then block
 * until State leaves InProgress. They re-check State at least once a second on an AutoResetEvent
 * that every State assignment signals. Progress and image updates come in through
 * HandleStatusUpdate and ProcessImageUpdate and are passed on as events. HandleException, SetState
 * and a disconnect change State, which ends a pending wait. ReadCaptureParameters fills in
 * defaults for any parameter the caller leaves out.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Threading;
using Brimeto;
using Brimeto.Brasatec;
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.Utilities.Frame;
using Brimeto.Brasatec.DriverCommon.Interfaces.Vision;
using Brimeto.Brasatec.DriverCommon.Interfaces.Vision.Panorama;
using Brimeto.Brasatec.Interfaces.Utilities.Frame;
using Brimeto.Brasatec.Interfaces.Utilities.Types;
using Brimeto.Brasatec.Interfaces.Vision.CaptureParameter;
using Brimeto.Brasatec.Interfaces.Vision.Image;
using Brimeto.Brasatec.Interfaces.Vision.Panorama;
using Brimeto.Brasatec.Interfaces.Vision.Property;

namespace DeviceMessages
{
	internal class PanoramaCapture : CameraFeaturePanoramaBase
	{
		private readonly InstrumentSensor instrumentSensor;

		private readonly SensorCamera sensorCamera;

		/// <summary>
		/// Recorded by BeginPanorama when a run starts and passed to CreatePanoramaEstimate on each
		/// status update.
		/// </summary>
		private DateTime panoramaStartTime;

		/// <summary>
		/// Auto-reset, so each Set wakes one waiter. The one-second timeout in the wait loops still
		/// re-reads State if a signal is missed.
		/// </summary>
		private readonly AutoResetEvent stateChanged = new AutoResetEvent(initialState: false);

		private readonly IEnumerable<PanoramaResolution> supportedResolutions;

		public override PanoramaState State
		{
			get
			{
				return base.State;
			}
			protected set
			{
				base.State = value;
				// Signalled after the base value is stored, so a woken waiter reads the new state.
				stateChanged.Set();
			}
		}

		public PanoramaCapture(InstrumentSensor sensor, SensorCamera camera, IEnumerable<PanoramaResolution> resolutions)
		{
			instrumentSensor = sensor;
			sensorCamera = camera;
			supportedResolutions = resolutions;
			// A disconnect forces State to Idle, which also ends any blocked StartPanorama or
			// StopPanorama call.
			instrumentSensor.ConnectionStateChanged += OnConnectionStateChanged;
		}

		private void OnConnectionStateChanged(object sender, ConnectionStateChangedEventArgs e)
		{
			if (e.ConnectionState == ConnectionState.Disconnected)
			{
				State = PanoramaState.Idle;
			}
		}

		internal void HandleException(BrasatecException exception)
		{
			FirePanoramaCompleteEvent(exception);
			State = PanoramaState.Idle;
		}

		public void HandleStatusUpdate(PanoramaUpdateEvent update)
		{
			// Narrows the captured and total counts to ushort and the predicted time to int. These
			// go into CreatePanoramaEstimate together with the start time from BeginPanorama and
			// the connection's UsesCirronet flag.
			PanoramaEstimate estimate = SxSeriesInstrument.CreatePanoramaEstimate((ushort)update.Estimation.ImagesCaptured, (ushort)update.Estimation.ImagesTotal, panoramaStartTime, (int)update.Estimation.TimePredicted, instrumentSensor.XnpConnection.UsesCirronet);
			FirePanoramaStatusUpdate(new PanoramaStatusUpdateEventArgs(estimate));
		}

		public void ProcessImageUpdate(Stream stream, IEnumerable<IImagingProperty> properties, PanoramaUpdateEvent update)
		{
			var cameraInfo = sensorCamera.CameraInfo;
			// The zoom step is read from the camera's current info at the moment each image
			// arrives.
			int zoomStep = instrumentSensor.Instrument.GetZoomStep(cameraInfo);
			IImageCapture capture = new StillImageCapture(ImageFormatType.BitmapFile, stream, WhiteBalanceType.Auto, update.ImageProperties, properties, zoomStep, 0);
			// The images-captured count is passed as the image's number within the panorama.
			FirePanoramaImageUpdate(new PanoramaUpdateEventArgs(capture, (ushort)update.Estimation.ImagesCaptured));
		}

		public override IEnumerable<CaptureParameterType> ListSupportedCaptureParameterTypes()
		{
			yield return CaptureParameterType.PanoramaScanned;
			yield return CaptureParameterType.PanoramicExposureMode;
			yield return CaptureParameterType.PanoramaOverlap;
			yield return CaptureParameterType.PanoramicFrame;
		}

		public override bool IsSupported(CaptureParameterType captureParameterType)
		{
			// Re-runs the iterator each time, so exactly the four types listed above are
			// supported.
			return ListSupportedCaptureParameterTypes().Contains(captureParameterType);
		}

		public override ICaptureParameter CreateCaptureParameter(CaptureParameterType type)
		{
			if (!IsSupported(type))
			{
				throw new ArgumentException("Unsupported capture parameter type.", "type");
			}
			switch (type)
			{
			case CaptureParameterType.PanoramaScanned:
				// Defaults to the first supported resolution. First throws if the resolution list
				// given to the constructor is empty.
				return new CaptureParameterPanoramaResolution(supportedResolutions.First(), supportedResolutions);
			case CaptureParameterType.PanoramicFrame:
			{
				List<FrameType> supportedFrames = new List<FrameType>
				{
					FrameType.Full,
					FrameType.Rectangular,
					FrameType.RectangularInverted,
					FrameType.Dome,
					FrameType.Ring,
					FrameType.Polygonal
				};
				// The frame is offered with vertical limits 0.0 and the instrument's F1PositionLimit,
				// and defaults to a full frame over that same range.
				CaptureParameterFrame captureParameterFrame = new CaptureParameterFrame(supportedFrames, 0.0, instrumentSensor.Instrument.F1PositionLimit);
				captureParameterFrame.Frame = new FrameFull(0.0, instrumentSensor.Instrument.F1PositionLimit);
				return captureParameterFrame;
			}
			case CaptureParameterType.PanoramaOverlap:
				// ReadCaptureParameters falls back to an overlap of 10 when no overlap parameter
				// is given, the same figure passed first here.
				return new CaptureParameterPanoramaOverlap(10, 10, 50);
			case CaptureParameterType.PanoramicExposureMode:
				// Both offered modes are the two that ToExposureMode accepts.
				return new CaptureParameterPanoramaExposureMode(PanoramaExposureMode.ExposureNormal, new PanoramaExposureMode[2]
				{
					PanoramaExposureMode.ExposureNormal,
					PanoramaExposureMode.OptimiseExposure
				});
			// Not reached for supported types, since IsSupported already limited type to the four
			// handled cases.
			default:
				throw new ArgumentException("Unsupported capture parameter type.", "type");
			}
		}

		public override void StartPanorama(IEnumerable<IPanoramicCaptureParameter> captureParameters)
		{
			// Cleared so that an error from an earlier run is not rethrown after this one.
			Exception = null;
			IPanoramicCaptureParameter[] parameters = captureParameters.ToArray();
			try
			{
				// If BeginPanorama fails, it has already put State back to Idle, so the wait loop
				// below cannot block on a run that never started.
				BeginPanorama(parameters);
			}
			catch (Exception e)
			{
				instrumentSensor.LogAndThrowException(Logger.GetMethodName("StartPanorama"), e, "", "");
			}
			// Blocks the caller for the whole panorama, waking on each State change or after one
			// second.
			while (State == PanoramaState.InProgress)
			{
				stateChanged.WaitOne(1000);
			}
			if (Exception != null)
			{
				instrumentSensor.LogAndThrowException(Logger.GetMethodName("StartPanorama"), Exception, "", "");
			}
		}

		private void BeginPanorama(IEnumerable<IPanoramicCaptureParameter> captureParameters)
		{
			// The connection and busy checks run before anything changes, so a rejected call
			// leaves State as it was.
			instrumentSensor.CheckConnected();
			PanoramaState state = State;
			PanoramaState panoramaState = PanoramaState.InProgress;
			if (state == panoramaState)
			{
				throw new SensorBusyException("Panorama already running.");
			}
			// Reuses the sequence when it is already an array; StartPanorama always passes one.
			IPanoramicCaptureParameter[] array = captureParameters as IPanoramicCaptureParameter[];
			if ((object)array == null)
			{
				array = captureParameters.ToArray();
			}
			IPanoramicCaptureParameter[] panoramicCaptureParameters = array;
			// Parameters are read before State becomes InProgress. A parameter error, such as two
			// parameters of the same kind or an unmapped resolution, therefore leaves the sensor
			// idle.
			ReadCaptureParameters(panoramicCaptureParameters, out var overlap, out var resolution, out var frame, out var exposureMode);
			try
			{
				// State is set before the instrument command so that the catch below can return it
				// to Idle if the command fails.
				State = PanoramaState.InProgress;
				panoramaStartTime = DateTime.Now;
				// A frame that implements IFramePolygonal but reports another FrameType is sent as
				// a corner-based panorama.
				if (frame is IFramePolygonal)
				{
					if (frame.FrameType == FrameType.Polygonal)
					{
						IEnumerable<DualAxisValue> vertexList = from vertex in ((IFramePolygonal)frame).VertexList
							select new DualAxisValue(vertex.HorizontalAngle, vertex.VerticalAngle);
						instrumentSensor.Instrument.StartPolygonPanorama(vertexList, resolution, overlap, exposureMode);
					}
					else
					{
						GetFrameCorners(frame, out var topLeft, out var bottomRight);
						instrumentSensor.Instrument.StartPanorama(topLeft, bottomRight, resolution, overlap, exposureMode);
					}
				}
				else
				{
					GetFrameCorners(frame, out var topLeft, out var bottomRight);
					instrumentSensor.Instrument.StartPanorama(topLeft, bottomRight, resolution, overlap, exposureMode);
				}
			}
			catch (Exception)
			{
				// Restores Idle before rethrowing, so later starts are not refused as busy.
				State = PanoramaState.Idle;
				throw;
			}
		}

		/// <summary>
		/// Maps each frame kind to corner angles. Ring with start 0.2 and stop 1.0 gives (0, 0.2)
		/// and (2π, 1.0). RectangularInverted with upper-left (1.0, 0.3) and lower-right (2.0, 0.9)
		/// swaps the horizontals, giving (2.0, 0.3) and (1.0, 0.9). Dome spans 0 to VerticalAngle,
		/// and Full spans VerticalLimitMin to VerticalLimitMax, both over 0 to 2π horizontally.
		/// </summary>
		private void GetFrameCorners(IFrame frame, out DualAxisValue topLeft, out DualAxisValue bottomRight)
		{
			FrameType frameType = frame.FrameType;
			if (frameType == FrameType.Rectangular)
			{
				if (frame is Brimeto.Brasatec.Interfaces.Utilities.Frame.IFrameRectangular frameRectangular)
				{
					topLeft = ToDualAxisValue(frameRectangular.UpperLeftCorner);
					bottomRight = ToDualAxisValue(frameRectangular.LowerRightCorner);
					return;
				}
			}
			else if (frameType == FrameType.Ring && frame is Brimeto.Brasatec.Interfaces.Utilities.Frame.IFrameRing frameRing)
			{
				topLeft = new DualAxisValue(0.0, frameRing.StartVerticalAngle);
				bottomRight = new DualAxisValue(Math.PI * 2.0, frameRing.StopVerticalAngle);
				return;
			}
			if (frame.FrameType == FrameType.RectangularInverted)
			{
				if (frame is Brimeto.Brasatec.Interfaces.Utilities.Frame.IFrameRectangular frameRectangular2)
				{
					topLeft = new DualAxisValue(frameRectangular2.LowerRightCorner.HorizontalAngle, frameRectangular2.UpperLeftCorner.VerticalAngle);
					bottomRight = new DualAxisValue(frameRectangular2.UpperLeftCorner.HorizontalAngle, frameRectangular2.LowerRightCorner.VerticalAngle);
					return;
				}
			}
			if (frame.FrameType == FrameType.Dome)
			{
				if (frame is Brimeto.Brasatec.Interfaces.Utilities.Frame.IFrameDome frameDome)
				{
					topLeft = new DualAxisValue(0.0, 0.0);
					bottomRight = new DualAxisValue(Math.PI * 2.0, frameDome.VerticalAngle);
					return;
				}
			}
			if (frame.FrameType == FrameType.Full && frame is Brimeto.Brasatec.Interfaces.Utilities.Frame.IFrameFull frameFull)
			{
				topLeft = new DualAxisValue(0.0, frameFull.VerticalLimitMin);
				bottomRight = new DualAxisValue(Math.PI * 2.0, frameFull.VerticalLimitMax);
				return;
			}
			// Reached by Polygonal and any other unlisted type, and by a listed type whose object
			// lacks the matching frame interface.
			throw new NotSupportedException("Frame is not supported");
		}

		public override void StopPanorama()
		{
			// Cleared so that only an error raised while this cancel completes is reported.
			Exception = null;
			try
			{
				CancelRunningPanorama();
			}
			catch (Exception ex)
			{
				instrumentSensor.LogAndThrowException(Logger.GetMethodName("StopPanorama"), ex, "", "");
			}
			// Exits at once if no panorama is running, for example when the cancel reached an idle
			// instrument.
			while (State == PanoramaState.InProgress)
			{
				stateChanged.WaitOne(1000);
			}
			// A cancellation exception is the expected result of stopping and is not rethrown. The
			// exact type comparison means a subclass of it would still be rethrown.
			if (Exception != null && Exception.GetType() != typeof(Brimeto.Brasatec.OperationCanceledException))
			{
				instrumentSensor.LogAndThrowException(Logger.GetMethodName("StopPanorama"), Exception, "", "");
			}
		}

		private void CancelRunningPanorama()
		{
			instrumentSensor.CheckConnected();
			instrumentSensor.Instrument.CancelPanorama();
		}

		/// <summary>
		/// Uses the same checks and parameter reading as BeginPanorama but never changes State, so
		/// an estimate can run only while no panorama is in progress.
		/// </summary>
		public override IPanoramaEstimate EstimatePanorama(IEnumerable<IPanoramicCaptureParameter> captureParameters)
		{
			instrumentSensor.CheckConnected();
			PanoramaState state = State;
			PanoramaState panoramaState = PanoramaState.InProgress;
			if (state == panoramaState)
			{
				throw new SensorBusyException("Panorama already running.");
			}
			IPanoramicCaptureParameter[] array = captureParameters as IPanoramicCaptureParameter[];
			if ((object)array == null)
			{
				array = captureParameters.ToArray();
			}
			IPanoramicCaptureParameter[] panoramicCaptureParameters = array;
			ReadCaptureParameters(panoramicCaptureParameters, out var overlap, out var resolution, out var frame, out var exposureMode);
			if (frame is IFramePolygonal)
			{
				if (frame.FrameType == FrameType.Polygonal)
				{
					IEnumerable<DualAxisValue> polygon = from vertex in ((IFramePolygonal)frame).VertexList
						select new DualAxisValue(vertex.HorizontalAngle, vertex.VerticalAngle);
					return instrumentSensor.Instrument.EstimatePolygonPanorama(polygon, resolution, overlap);
				}
			}
			// Polygonal-interface frames with a non-Polygonal type also land here and go through
			// GetFrameCorners.
			GetFrameCorners(frame, out var topLeft, out var bottomRight);
			return instrumentSensor.Instrument.EstimatePanorama(topLeft, bottomRight, resolution, overlap);
		}

		/// <summary>
		/// Goes through the State setter, so it also signals stateChanged and can end a blocked
		/// start or stop.
		/// </summary>
		internal void SetState(PanoramaState state)
		{
			State = state;
		}

		private void ReadCaptureParameters(IPanoramicCaptureParameter[] panoramicCaptureParameters, out int overlap, out PanoramaResolution2 resolution, out IFrame frame, out ExposureMode exposureMode)
		{
			overlap = 10;
			// Prefers full resolution when any supported value maps to it, otherwise uses the
			// first. Any calls ToPanoramaResolution on each element until a match, so an unmapped
			// value throws here. An empty list passes the enum's default value to
			// ToPanoramaResolution.
			resolution = (supportedResolutions.Any((PanoramaResolution r) => ToPanoramaResolution(r) == PanoramaResolution2.Full) ? PanoramaResolution2.Full : ToPanoramaResolution(supportedResolutions.FirstOrDefault()));
			// Same default frame that CreateCaptureParameter offers: full, from 0.0 to
			// F1PositionLimit.
			frame = new FrameFull(0.0, instrumentSensor.Instrument.F1PositionLimit);
			exposureMode = ToExposureMode(PanoramaExposureMode.ExposureNormal);
			// A null array keeps every default above.
			if (panoramicCaptureParameters != null)
			{
				// SingleOrDefault throws InvalidOperationException if two overlap parameters are
				// given, and the same applies to each parameter kind below.
				ICaptureParameterPanoramaOverlap captureParameterPanoramaOverlap = panoramicCaptureParameters.OfType<ICaptureParameterPanoramaOverlap>().SingleOrDefault();
				if (captureParameterPanoramaOverlap != null)
				{
					overlap = captureParameterPanoramaOverlap.Overlap;
				}
				ICaptureParameterPanoramaResolution captureParameterPanoramaResolution = panoramicCaptureParameters.OfType<ICaptureParameterPanoramaResolution>().SingleOrDefault();
				if (captureParameterPanoramaResolution != null)
				{
					resolution = ToPanoramaResolution(captureParameterPanoramaResolution.Resolution);
				}
				ICaptureParameterFrame captureParameterFrame = panoramicCaptureParameters.OfType<ICaptureParameterFrame>().SingleOrDefault();
				if (captureParameterFrame != null)
				{
					frame = captureParameterFrame.Frame;
				}
				ICaptureParameterPanoramaExposureMode captureParameterPanoramaExposureMode = panoramicCaptureParameters.OfType<ICaptureParameterPanoramaExposureMode>().SingleOrDefault();
				if (captureParameterPanoramaExposureMode != null)
				{
					exposureMode = ToExposureMode(captureParameterPanoramaExposureMode.ExposureMode);
				}
			}
		}

		private static PanoramaResolution2 ToPanoramaResolution(PanoramaResolution resolution)
		{
			// Resolution values other than the three mapped ones throw
			// ArgumentOutOfRangeException.
			return resolution switch
			{
				PanoramaResolution.FullRes => PanoramaResolution2.Full, 
				PanoramaResolution.HalfRes => PanoramaResolution2.Half, 
				PanoramaResolution.QuarterRes => PanoramaResolution2.Quarter, 
				_ => throw new ArgumentOutOfRangeException("resolution"), 
			};
		}

		private static DualAxisValue ToDualAxisValue(Brimeto.Brasatec.HaVaAngles angles)
		{
			return new DualAxisValue(angles.HorizontalAngle, angles.VerticalAngle);
		}

		private static ExposureMode ToExposureMode(PanoramaExposureMode exposureMode)
		{
			// Only the normal and optimised modes map; any other value throws.
			if (exposureMode != PanoramaExposureMode.ExposureNormal)
			{
				if (exposureMode == PanoramaExposureMode.OptimiseExposure)
				{
					return ExposureMode.Optimised;
				}
				throw new ArgumentOutOfRangeException("exposureMode");
			}
			return ExposureMode.Normal;
		}
	}
}
