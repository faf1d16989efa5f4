/*
 * Wraps a connected survey instrument. The constructor wires three processing queues to their
 * handlers and prepares one buffer per camera. GetDefaults fills instrumentData and angleState
 * with placeholder values, and GetCapabilities then overwrites them from device requests and the
 * connection's capability list, so most properties reflect whichever of the two ran last.
 * GetScannerStatus and RemoveScannerStatus must be called as a pair around the event subscription
 * on deviceHandler2. DetermineSupportedOverlays builds a flag set from one snapshot of running
 * tasks plus optional scan and tracking queries.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Core.CommonTypes;
using Brimeto.Brasatec;
using Brimeto.Brasatec.Driver.XNPCommon;
using Brimeto.Brasatec.Interfaces.Scanner.Points;
using Brimeto.Brasatec.Interfaces.Vision.Camera;
using Brimeto.Xnp.Wrapper;

namespace DeviceMessages
{
  internal partial class SxSeriesInstrument : WelvotroInstrument
  {
    private const int DefaultMode = 0;
    private const double ReferenceTemperature = 293.15;
    private const double KelvinOffset = 273.15;
    private const double StandardPressure = 1013.25;
    /// <summary>
    /// The sensor passed to the constructor; its connection is used directly when registering and
    /// removing the status device.
    /// </summary>
    private readonly InstrumentSensor instrumentHost;
    private readonly List<int> scanIndices = new List<int>();
    private readonly List<int> activeModes = new List<int>();
    private string scanFileName;
    private string panoramaFileName;
    private IXnpDeviceHandler imageDeviceHandler;
    private IXnpDeviceHandler deviceHandler;
    /// <summary>
    /// Set by GetScannerStatus and cleared by RemoveScannerStatus; it is null outside that pair of
    /// calls, and RemoveScannerStatus rejects null with an exception.
    /// </summary>
    private IXnpDeviceHandler deviceHandler2;
    private PointFormatType pointFormat;
    /// <summary>
    /// Cache of limits, ranges, precisions and identity strings, filled first by GetDefaults and
    /// then by GetCapabilities, and read by the properties below.
    /// </summary>
    private MeasurementData instrumentData;
    private FocusSettings angleState;
    private Boolean isConnected;
    private Boolean isCaptureMode;
    private Boolean isBusy;
    private Boolean isDisposed;
    private Sensor cameraState;
    private CameraImageSettings currentSession;

    /// <summary>
    /// Maps each camera to zoom levels keyed by an integer; it is emptied in Dispose.
    /// </summary>
    private Dictionary<CameraInformation, Dictionary<Int32, CameraController.ZoomLevel>> cameraModeMap =
      new Dictionary<CameraInformation, Dictionary<Int32, CameraController.ZoomLevel>>();

    /// <summary>
    /// Gets one entry per CameraInformation value in the constructor, so a lookup by any defined
    /// camera id finds an entry.
    /// </summary>
    private Dictionary<CameraInformation, CameraParameters> cameraBuffers = new Dictionary<CameraInformation, CameraParameters>();

    /// <summary>
    /// Each queue gets a work handler and an exception handler in the constructor and is stopped in
    /// Dispose.
    /// </summary>
    private readonly ProcessingQueue<ScanUpdateEvent> scanQueue;
    private readonly ProcessingQueue<FrameReceivedEventArgs> captureQueue;
    private readonly ProcessingQueue<PanoramaUpdateEvent> eventQueue;
    private CameraController primarySession;
    private CameraController secondarySession;

    public SxSeriesInstrument(InstrumentSensor sensor)
      : base(sensor.XnpConnection)
    {
      instrumentHost = sensor;

      scanQueue = new ProcessingQueue<ScanUpdateEvent>();
      scanQueue.DoWork += OnWorkItemProcessed;
      scanQueue.WorkException += OnProcessingError;

      captureQueue = new ProcessingQueue<FrameReceivedEventArgs>();
      captureQueue.DoWork += OnCaptureWorkCompleted;
      captureQueue.WorkException += OnCaptureQueueException;
      // Limits the frame queue to two pending items, while the scan and panorama queues keep their
      // default size.
      captureQueue.MaxQueueSize = 2;

      eventQueue = new ProcessingQueue<PanoramaUpdateEvent>();
      eventQueue.DoWork += ProcessPanoramaFiles;
      eventQueue.WorkException += OnPanoramaQueueException;

      // Default scan header file name; panoramaFileName gets no initial value here.
      scanFileName = "ScanHeaderFile.xnp";

      // Enumerates every CameraInformation value, so adding a value to that enum also adds a
      // buffer entry.
      foreach (CameraInformation cameraId in Enum.GetValues(typeof (CameraInformation)).Cast<CameraInformation>())
        cameraBuffers[cameraId] = new CameraParameters();
    }

    /// <summary>
    /// Nothing is released when disposing is false. Otherwise the queues are stopped first, then
    /// the zoom map is cleared and each camera session that exists is disposed; a null session is
    /// skipped.
    /// </summary>
    protected override void Dispose (Boolean disposing)
    {
      if (!disposing) return;

      scanQueue.Stop();
      captureQueue.Stop();
      eventQueue.Stop();
      cameraModeMap.Clear();

      if (PrimarySession != null)
        PrimarySession.Dispose();
      if (SecondarySession != null)
        SecondarySession.Dispose();
    }

    /// <summary>
    /// Both range bounds are -1.0 after GetDefaults until GetCapabilities computes them.
    /// </summary>
    internal Double MaxRange => instrumentData.MaxRange;

    internal Double MinRange => instrumentData.MinRange;

    public Double MeasuredValue1 => 0.0;

    public Double F1ScanLimit => instrumentData.F1ScanLimit;

    public Double F1PositionLimit => instrumentData.F1PositionLimit;

    public Double BaseOffset => 0.0;

    public Double FullCircle => 2.0*Math.PI;

    public Double F2PositionLimit => instrumentData.F2PositionLimit;

    public Double JoystickHaSpeedLimit => instrumentData.JoystickHaSpeedLimit;

    public Double JoystickVaSpeedLimit => instrumentData.JoystickVaSpeedLimit;

    public String DeviceName => instrumentData.DeviceName;

    public String DeviceSerial => instrumentData.DeviceSerial;

    public String DeviceVersion => instrumentData.DeviceVersion;

    public String DeviceModel => instrumentData.DeviceModel;

    public String DeviceLabel => instrumentData.DeviceLabel;

    /// <summary>
    /// ChannelCount and ActiveScanId read IndexA and IndexB, which GetStepperRange fills at the end
    /// of GetCapabilities.
    /// </summary>
    public Int32 ChannelCount => instrumentData.IndexA;

    public Int32 ActiveScanId => instrumentData.IndexB;

    private CameraController PrimarySession
    {
      get { return primarySession; }
      set { primarySession = value; }
    }

    private CameraController SecondarySession
    {
      get { return secondarySession; }
      set { secondarySession = value; }
    }

    /// <summary>
    /// Resets the cache to placeholders: ranges of -1.0, zero precisions, empty identity strings,
    /// IsValid false, and focus defaults in angleState. GetCapabilities overwrites the ranges and
    /// precisions, but it sets the strings and IsValid only when the matching capability is
    /// reported, so they otherwise keep these defaults; angleState is not touched there.
    /// </summary>
    internal void GetDefaults ()
    {
      instrumentData.MinRange = -1.0;
      instrumentData.MaxRange = -1.0;
      instrumentData.DrMinRange = 2.0;
      instrumentData.DrMaxRange = 5000.0;
      instrumentData.DrEdmPrecisionMeter = 0.0;
      instrumentData.DrEdmPrecisionPpm = 0.0;
      instrumentData.DrHaPrecision = 0.0;
      instrumentData.DrVaPrecision = 0.0;
      instrumentData.DrTrackingEdmPrecisionMeter = 0.0;
      instrumentData.DrTrackingEdmPrecisionPpm = 0.0;
      instrumentData.DrTrackingHaPrecision = 0.0;
      instrumentData.DrTrackingVaPrecision = 0.0;
      instrumentData.PrismEdmPrecisionMeter = 0.0;
      instrumentData.PrismEdmPrecisionPpm = 0.0;
      instrumentData.PrismHaPrecision = 0.0;
      instrumentData.PrismVaPrecision = 0.0;
      instrumentData.PrismTrackingEdmPrecisionMeter = 0.0;
      instrumentData.PrismTrackingEdmPrecisionPpm = 0.0;
      instrumentData.PrismTrackingHaPrecision = 0.0;
      instrumentData.PrismTrackingVaPrecision = 0.0;
      instrumentData.DeviceName = String.Empty;
      instrumentData.DeviceSerial = String.Empty;
      instrumentData.DeviceLabel = String.Empty;
      instrumentData.DeviceModel = String.Empty;
      instrumentData.DeviceVersion = String.Empty;
      instrumentData.IsValid = false;
      angleState.IsEnabled = false;
      angleState.IsLocked = false;
      angleState.IsInverted = false;
      angleState.IsAveraged = false;
      angleState.Mode = FocusMode2.FocusOff;
      angleState.Offset1 = 1013.25;
      angleState.Offset2 = 20.0;
      angleState.Offset5 = 0.001;
      angleState.Offset6 = 0.001;
    }

    internal void GetCapabilities()
    {
      // Each SendRequestForResponse call yields a typed response; the limits are cast to double
      // and stored unchanged.
      SendRequestForResponse(new InstrumentLimitsRequest(), out InstrumentLimitsResponse limits);

      instrumentData.F1ScanLimit = (double) limits.F1ScanLimit;
      instrumentData.F1PositionLimit = (double) limits.F1PositionLimit;
      instrumentData.F2PositionLimit = (double) limits.F2PositionLimit;
      instrumentData.JoystickHaSpeedLimit = (double) limits.JoystickHaSpeedLimit;
      instrumentData.JoystickVaSpeedLimit = (double) limits.JoystickVaSpeedLimit;

      SendRequestForResponse(new GetSurveyInstrumentDataRequest2(), out GetSurveyInstrumentDataResponse2 surveyData);

      // Both range bounds are the group refraction index times a fixed factor; for example, an
      // index of 1.0 gives about 0.2696 and 0.9318.
      instrumentData.MinRange = (double) surveyData.GroupRefractionIndex*0.2695780903034789;
      instrumentData.MaxRange = (double) surveyData.GroupRefractionIndex*0.9317755415316391;

      instrumentData.DrMinRange = (double) surveyData.DrMinRangeInMeter;
      instrumentData.DrMaxRange = (double) surveyData.DrMaxRangeInMeter;

      // Every precision group uses the same mapping: h goes to the EDM meter part, i to the ppm
      // part, f to the horizontal angle and g to the vertical angle.
      instrumentData.DrEdmPrecisionMeter = (double) surveyData.DrPrecision.h;
      instrumentData.DrEdmPrecisionPpm = (double) surveyData.DrPrecision.i;
      instrumentData.DrHaPrecision = (double) surveyData.DrPrecision.f;
      instrumentData.DrVaPrecision = (double) surveyData.DrPrecision.g;

      instrumentData.DrTrackingEdmPrecisionMeter = (double) surveyData.DrTrackingPrecision.h;
      instrumentData.DrTrackingEdmPrecisionPpm = (double) surveyData.DrTrackingPrecision.i;
      instrumentData.DrTrackingHaPrecision = (double) surveyData.DrTrackingPrecision.f;
      instrumentData.DrTrackingVaPrecision = (double) surveyData.DrTrackingPrecision.g;

      instrumentData.PrismEdmPrecisionMeter = (double) surveyData.PrismPrecision.h;
      instrumentData.PrismEdmPrecisionPpm = (double) surveyData.PrismPrecision.i;
      instrumentData.PrismHaPrecision = (double) surveyData.PrismPrecision.f;
      instrumentData.PrismVaPrecision = (double) surveyData.PrismPrecision.g;

      instrumentData.PrismTrackingEdmPrecisionMeter = (double) surveyData.PrismTrackingPrecision.h;
      instrumentData.PrismTrackingEdmPrecisionPpm = (double) surveyData.PrismTrackingPrecision.i;
      instrumentData.PrismTrackingHaPrecision = (double) surveyData.PrismTrackingPrecision.f;
      instrumentData.PrismTrackingVaPrecision = (double) surveyData.PrismTrackingPrecision.g;

      // Ids that the switch does not handle are ignored, and if an id appears twice the later
      // entry wins.
      CapabilityV2[] capabilities = Connection.FunctionalCapabilities;

      for (Int32 i = 0; i < capabilities.Length; i++)
      {
        CapabilityV2 capability = capabilities[i];

        switch ((DriverFeature) (ushort) capability.Id)
        {
          case DriverFeature.DeviceVersion:
            instrumentData.DeviceVersion = (string) capability.Serial;
            break;
          case DriverFeature.DeviceSerial:
            instrumentData.DeviceSerial = (string) capability.Serial;
            break;
          case DriverFeature.DeviceName:
            instrumentData.DeviceName = (string) capability.Serial;
            break;
          case DriverFeature.DeviceLabel:
            instrumentData.DeviceLabel = (string) capability.Serial;
            break;
          case DriverFeature.DeviceModel:
            instrumentData.DeviceModel = (string) capability.Serial;
            break;
          case DriverFeature.DistanceMeter:
            // True when either Valid or UserCalibrated is Ok; a reported distance meter with
            // neither at Ok sets it to false.
            instrumentData.IsValid = capability.Valid == CapabilityStatus.Ok ||
              capability.UserCalibrated == CapabilityStatus.Ok;
            break;
        }
      }

      // Writes IndexA and IndexB of the cache in place through out arguments.
      GetStepperRange(out instrumentData.IndexA, out instrumentData.IndexB);
    }

    internal void GetScannerStatus()
    {
      // Registers client id 16 on the sensor's connection and subscribes DispatchEventAsync to its
      // events; RemoveScannerStatus later removes the same id as 0x10.
      instrumentHost.XnpConnection.RegisterClient((byte) 16, 0u, out deviceHandler2);

      deviceHandler2.FiEvent += DispatchEventAsync;
    }

    internal void RemoveScannerStatus()
    {
      // Calling this before GetScannerStatus, or twice in a row, throws because the handler is
      // null.
      if (deviceHandler2 == null)
        throw new InvalidOperationException("Device handler object must not be null.");

      // The device is removed only while the connection is live, but the event is unsubscribed and
      // the handler dropped in either case.
      if (instrumentHost.XnpConnection.IsConnected)
        instrumentHost.XnpConnection.RemoveDevice(0x10, 0u);

      deviceHandler2.FiEvent -= DispatchEventAsync;

      deviceHandler2 = null;
    }

    /// <summary>
    /// Casts the driver feature through ushort so its numeric value becomes the base capability id.
    /// </summary>
    private Boolean Supports(DriverFeature capability)
    {
      return base.Supports((Brimeto.Core.CoreCommon.CapabilityId)(ushort)capability);
    }

    /// <summary>
    /// True when any of fj, ew or fh is supported; fh is checked only when neither of the first two
    /// is.
    /// </summary>
    internal Boolean IfUsingCam2Generic()
    {
      if (!Supports(DriverFeature.fj))
        if (!Supports(DriverFeature.ew))
          return Supports(DriverFeature.fh);

      return true;
    }

    internal Boolean IfCamera1Available()
    {
      return Supports(DriverFeature.Camera1);
    }

    internal Boolean IfCamera2Available()
    {
      return Supports(DriverFeature.Camera2);
    }

    /// <summary>
    /// True if any task in the response matches the given handle through MatchFilter.MatchesMode;
    /// an empty task list gives false.
    /// </summary>
    private Boolean QueryCameraSupport(GetRunningTasksResponse2 response, TaskHandle task)
    {
      MatchFilter filter = new MatchFilter();
      filter.ExpectedMode = task;
      return response.Tasks.Any(filter.MatchesMode);
    }

    private FlagSet DetermineSupportedOverlays()
    {
      // All task flags come from this single snapshot, so a task that starts or stops afterward is
      // not reflected.
      SendRequestForResponse(new GetRunningTasksRequest2(), out GetRunningTasksResponse2 response);

      FlagSet overlay = new FlagSet();

      overlay.FirstFlag = false;
      overlay.TrackingRunning = false;
      overlay.FourthFlag = QueryCameraSupport(response, TaskHandle.e);
      overlay.JoystickRunning = QueryCameraSupport(response, TaskHandle.Joystick);
      overlay.TurnToRunning = QueryCameraSupport(response, TaskHandle.TurnTo);
      overlay.MeasurementRunning = QueryCameraSupport(response, TaskHandle.Measurement);
      overlay.Scanning = QueryCameraSupport(response, TaskHandle.Scan);
      overlay.TiltRunning = QueryCameraSupport(response, TaskHandle.Tilt);
      overlay.TenthFlag = QueryCameraSupport(response, TaskHandle.h);
      overlay.EleventhFlag = QueryCameraSupport(response, TaskHandle.i);
      overlay.SearchRunning = QueryCameraSupport(response, TaskHandle.Search);
      overlay.PanoramaRunning = QueryCameraSupport(response, TaskHandle.Panorama);
      overlay.FourteenthFlag = QueryCameraSupport(response, TaskHandle.m);

      // The scan state is queried only when neither the Scan nor the Panorama task is running; otherwise
      // ScanPaused keeps its default.
      if (!overlay.Scanning && !overlay.PanoramaRunning)
      {
        SendRequestForResponse(new GetScanStateRequest(), out GetScanStateResponse scanState);

        // Only the Paused state sets the flag; any other state leaves it false.
        overlay.ScanPaused = scanState.State == ScanState2.Paused;
      }

      // Tracking is read only while the Tracking task runs, so FirstFlag and TrackingRunning stay false otherwise.
      // Both also need IsActive, and they are exclusive because each needs a different mode.
      if (QueryCameraSupport(response, TaskHandle.Tracking))
      {
        SendRequestForResponse(new GetActiveTrackingRequest2(), out GetActiveTrackingResponse2 tracking);

        // Example: IsActive true with Mode a gives FirstFlag true and TrackingRunning false, while
        // IsActive false leaves both false whatever the mode.
        overlay.FirstFlag = (bool) tracking.IsActive && tracking.Mode == TrackingMode2.a;
        overlay.TrackingRunning = (bool) tracking.IsActive && tracking.Mode == TrackingMode2.c;
      }

      return overlay;
    }
  }
}
