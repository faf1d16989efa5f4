/*
 * Turns streamed tracking readings into observation lists and keeps the instrument's tracking,
 * angle and camera state current. ProcessMeasurement fills a CalibrationRecord from a TiltReading,
 * and BuildObservations may reduce it for the prism and emits time, angle, distance and tilt
 * observations with accuracies taken from instrumentData. The result is raised through
 * SensorTracker before idle angles, lock status and tilt are updated. StartTrackingAtRate and
 * StopTracking set and clear angleState.IsInverted, which IsTracking reports. ConnectCamera
 * registers an XNP client into arr and attaches event handlers, and DisconnectCamera detaches them
 * before releasing arr and the session.
 */
using System;
using System.Collections.Generic;
using Brimeto.Core.XnpProtocol;
using Brimeto.Brasatec.Driver.SXSeries;
using Brimeto.Brasatec.Driver.XNPCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Observations;
using Brimeto.Brasatec.Interfaces;
using Brimeto.Brasatec.Interfaces.Tilt;
using Brimeto.Brasatec.Interfaces.TotalStation.Observations;
using Brimeto.Types.Devices;
using Brimeto.Xnp.Wrapper;

namespace DeviceMessages
{
  internal partial class SxSeriesInstrument : WelvotroInstrument
  {
    /// <summary>
    /// Each observation group is added only when its status flag on the record is set, so a record
    /// with no flags yields an empty list. CalibrationRecord is a struct passed by value, so the
    /// prism reduction changes only this local copy.
    /// </summary>
    private IEnumerable<IObservation> BuildObservations(CalibrationRecord measurement, bool isTracking)
    {
      double haAccuracy;
      double vaAccuracy;
      double vaPrecision;
      double haPrecision;
      // The reduction rewrites Reading1 and Reading3 together, so it runs only when both distance
      // and angles are valid.
      if (measurement.IsApproved && measurement.IsStored)
        this.ApplyPrismReduction(ref measurement);
      List<IObservation> observations = new List<IObservation>();
      if (measurement.IsComplete)
        observations.Add(new TimeObservation(measurement.Timestamp, measurement.Duration));
      // Angle precision is Reading5 divided by the distance when the distance is valid, otherwise
      // by 100; e.g. Reading5 0.002 with Reading1 50 gives 0.00004.
      double divisor = 100;
      if (measurement.IsApproved)
        divisor = measurement.Reading1;
      if (measurement.IsStored)
      {
        observations.Add(new AngleObservation(measurement.Reading2, measurement.Reading3));
        // Accuracies are looked up in the tracking tables, with angleState.IsEnabled choosing the
        // DR or prism set.
        this.GetPrecisionAccuracies(this.angleState.IsEnabled, true, out haAccuracy, out vaAccuracy);
        observations.Add(new AngleAccuracyObservation(haAccuracy, vaAccuracy));
        // Values within 1E-07 of zero count as absent. ProcessMeasurement sets Reading5 and
        // Reading4 to 0, so its records add no precision observations.
        if (Math.Abs(measurement.Reading5) > 1E-07)
        {
          vaPrecision = measurement.Reading5 / divisor;
          haPrecision = measurement.Reading5 / divisor;
          observations.Add(new AnglePrecisionObservation(haPrecision, vaPrecision));
          observations.Add(new DirectionalPrecisionObservation(measurement.Reading5));
        }
      }
      if (measurement.IsApproved)
      {
        observations.Add(new DistanceObservation(measurement.Reading1));
        observations.Add(new DistanceAccuracyObservation(this.ComputeDistanceAccuracy(this.angleState.IsEnabled, true, measurement.Reading1)));
        if (Math.Abs(measurement.Reading4) > 1E-07)
          observations.Add(new DistancePrecisionObservation(measurement.Reading4));
      }
      if (measurement.IsFlagged)
      {
        TiltState tiltState = TiltState.Valid;
        // The tilt values are still reported; only their state changes to out of range.
        if (measurement.IsDefault)
          tiltState = TiltState.OutOfRange;
        observations.Add(new TiltObservation(measurement.Offset.b, measurement.Offset.a, tiltState));
      }
      return observations;
    }

    /// <summary>
    /// Returns the static prism angle precisions, the prism EDM constant, and a scale factor built
    /// from the ppm value; e.g. 2 ppm gives sf = 1.000002.
    /// </summary>
    public void GetAngleAndEdmSettings(out double ha, out double va, out double edmConstant, out double sf)
    {
      ha = this.instrumentData.PrismHaPrecision;
      va = this.instrumentData.PrismVaPrecision;
      sf = this.instrumentData.PrismEdmPrecisionPpm / 1000000.0 + 1.0;
      edmConstant = this.instrumentData.PrismEdmPrecisionMeter;
    }

    /// <summary>
    /// Picks the constant and ppm terms by DR versus prism and tracking versus static, then adds
    /// the distance-proportional part |sd·scale − sd|. If the scale is 1.000002, a constant of
    /// 0.002 at sd 500 gives 0.002 + 0.001 = 0.003. The Abs keeps that term non-negative.
    /// </summary>
    private double ComputeDistanceAccuracy(bool isDR, bool isTracking, double sd)
    {
      double constant;
      double ppm;
      if (isDR)
      {
        if (isTracking)
        {
          constant = this.instrumentData.DrTrackingEdmPrecisionMeter;
          ppm = this.instrumentData.DrTrackingEdmPrecisionPpm;
        }
        else
        {
          constant = this.instrumentData.DrEdmPrecisionMeter;
          ppm = this.instrumentData.DrEdmPrecisionPpm;
        }
      }
      else if (isTracking)
      {
        constant = this.instrumentData.PrismTrackingEdmPrecisionMeter;
        ppm = this.instrumentData.PrismTrackingEdmPrecisionPpm;
      }
      else
      {
        constant = this.instrumentData.PrismEdmPrecisionMeter;
        ppm = this.instrumentData.PrismEdmPrecisionPpm;
      }
      return constant + Math.Abs(sd * Helper.PPM2Scale(ppm) - sd);
    }

    /// <summary>
    /// Uses the same four-way choice as ComputeDistanceAccuracy. Each branch returns early, so each
    /// out parameter is assigned once.
    /// </summary>
    private void GetPrecisionAccuracies(bool isDR, bool isTracking, out double haAccuracy, out double vaAccuracy)
    {
      if (isDR)
      {
        if (isTracking)
        {
          haAccuracy = this.instrumentData.DrTrackingHaPrecision;
          vaAccuracy = this.instrumentData.DrTrackingVaPrecision;
          return;
        }
        haAccuracy = this.instrumentData.DrHaPrecision;
        vaAccuracy = this.instrumentData.DrVaPrecision;
        return;
      }
      if (isTracking)
      {
        haAccuracy = this.instrumentData.PrismTrackingHaPrecision;
        vaAccuracy = this.instrumentData.PrismTrackingVaPrecision;
        return;
      }
      haAccuracy = this.instrumentData.PrismHaPrecision;
      vaAccuracy = this.instrumentData.PrismVaPrecision;
    }

    /// <summary>
    /// Idle angles are refreshed only for an incomplete measurement; lock status is updated either
    /// way.
    /// </summary>
    private void HandleMeasureComplete(bool complete, SurveyObservation measureData)
    {
      if (!complete)
        this.UpdateAngles(measureData.AngleData);
      this.SetLockStatus(measureData.LockStatus);
    }

    /// <summary>
    /// Raw readings are integers scaled by 100000; e.g. 1234567 becomes 12.34567.
    /// </summary>
    private static double FromScaledValue(double value)
    {
      return value / 100000.0;
    }

    private static double ToScaledValue(double value)
    {
      return value * 100000.0;
    }

    /// <summary>
    /// Manual and auto focus each call their own Helper reduction, which rewrites Reading1 and
    /// Reading3 in place through ref. Any other mode leaves the readings unchanged.
    /// </summary>
    private void ApplyPrismReduction(ref CalibrationRecord measurement)
    {
      FocusMode2 mode = this.angleState.Mode;
      if (mode == FocusMode2.FocusManual)
      {
        Helper.reduce_PrismTOTAL_SSeries360Prism(ref measurement.Reading1, ref measurement.Reading3);
        return;
      }
      if (mode == FocusMode2.FocusAuto)
        Helper.reduce_PrismTOTAL_BrimetoMultiTrackTarget(ref measurement.Reading1, ref measurement.Reading3, false);
    }

    /// <summary>
    /// StartTracking leaves this flag unchanged; only StartTrackingAtRate sets it.
    /// </summary>
    internal bool IsTracking()
    {
      return this.angleState.IsInverted;
    }

    /// <summary>
    /// Returns the angle data carried by the TrackingEvent2 obtained from AwaitEvent.
    /// </summary>
    public AngularPosition GetLatestAngleData()
    {
      TrackingEvent2 trackingEvent;
      this.AwaitEvent<TrackingEvent2>(out trackingEvent);
      return trackingEvent.Data.l;
    }

    internal void StartTracking()
    {
      this.SendTrackingRequest(OutputRate.b, TrackingMode2.a);
    }

    internal void StartTrackingAtRate(OutputRate rate)
    {
      this.SendTrackingRequest(rate, TrackingMode2.c);
      this.angleState.IsInverted = true;
    }

    /// <summary>
    /// A FunctionError status returns without an exception, and the host maps any other non-OK
    /// status to one. The response body is discarded.
    /// </summary>
    private void SendTrackingRequest(OutputRate rate, TrackingMode2 mode)
    {
      IRequestInfo requestInfo1 = this.deviceHandler2.SendRequest<StartTrackingResponse2>(new StartTrackingRequest2()
      {
        Mode = mode,
        OutputRate = rate
      }, out StartTrackingResponse2 _);
      if (!requestInfo1.IsOk && requestInfo1.Status != RequestStatus.FunctionError)
        throw this.instrumentHost.MapToException(requestInfo1.Status, requestInfo1.ErrorInfo, Connection.RootCauses);
    }

    internal void StopTracking()
    {
      // If SendRequest throws, the flag below stays set.
      this.SendRequest(new StopTrackingRequest2());
      this.angleState.IsInverted = false;
    }

    private void ProcessMeasurement(TiltReading data)
    {
      CalibrationRecord measurement = default(CalibrationRecord);
      // Timestamp and Duration are filled only when both the sync time and the counter parsed,
      // which matches how BuildObservations checks IsComplete.
      measurement.IsComplete = data.SyncTime.ParsedOk && data.Counter.ParsedOk;
      measurement.IsApproved = data.Distance.d == DistanceStatus.a;
      measurement.IsStored = data.Angle.Status == MeasureStatus.a;
      // The raw distance is cast to unsigned before scaling.
      measurement.Reading1 = FromScaledValue((uint) data.Distance.e);
      measurement.Reading2 = Helper.CorrectedRadianAngle((double) data.Angle.HorizontalAngle);
      measurement.Reading3 = Helper.CorrectedRadianAngle((double) data.Angle.VerticalAngle);
      measurement.Reading4 = 0.0;
      measurement.Reading5 = 0.0;
      // Tilt is reported for status 0, b or c. IsDefault additionally requires status c with
      // compensation state a. It marks the tilt out of range and is also passed to
      // RaiseTrackingObservations.
      measurement.IsFlagged = data.Tilt.f == 0 || data.Tilt.f == MeasurementStatus.b || data.Tilt.f == MeasurementStatus.c;
      measurement.IsDefault = data.Tilt.f == MeasurementStatus.c && data.Tilt.i == TiltCompensationState.a;
      if (measurement.IsComplete)
      {
        Helper.SyncTimeToUtcDateTime(data.SyncTime, this.Connection.SensorSystemTimeOffset, out measurement.Timestamp);
        measurement.Duration = data.Counter.Value;
      }
      if (measurement.IsFlagged)
      {
        measurement.Offset.a = (double) data.Tilt.h;
        measurement.Offset.b = (double) data.Tilt.g;
      }
      // The true argument selects the tracking path in BuildObservations.
      IObservationContainer observations = new Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Observations.ObservationContainer(this.BuildObservations(measurement, true));
      this.instrumentHost.GetInterfaceInternal<SensorTracker>().RaiseTrackingObservations(observations, measurement.IsDefault);
      this.UpdateAngles(data.Angle);
      this.SetLockStatus(data.LockStatus);
      // While the level sensor's own stream is active, the tilt from this reading is not applied.
      if (this.instrumentHost.GetInterfaceInternal<LevelTiltSensor>().StreamingState != StreamingState.Active)
        this.ApplyTilt(data.Tilt);
    }

    private void UpdateAngles(AngularPosition angleData)
    {
      // Status 0 is the only accepted status; any other leaves the stored angles and listeners
      // untouched.
      if (angleData.Status != 0)
        return;
      IdleAnglesAdapter interfaceInternal = this.instrumentHost.GetInterfaceInternal<IdleAnglesAdapter>();
      // The corrected angles are stored in angleState before the idle-angle listeners are
      // notified, so both see the same values.
      this.angleState.Offset3 = Helper.CorrectedRadianAngle((double) angleData.HorizontalAngle);
      this.angleState.Offset4 = Helper.CorrectedRadianAngle((double) angleData.VerticalAngle);
      interfaceInternal.NotifyIdleAngles(this.angleState.Offset3, this.angleState.Offset4);
    }

    internal bool IsCameraUnavailable()
    {
      // True when any one of the four camera capabilities ep, er, eu or eq is present.
      return this.HasCapability(CapabilityId.ep) || this.HasCapability(CapabilityId.er) || this.HasCapability(CapabilityId.eu) || this.HasCapability(CapabilityId.eq);
    }

    internal bool HasCameraFeature(Brimeto.Brasatec.Interfaces.Vision.Camera.CameraInformation cameraInfo)
    {
      // Any covers eq, ep and er but not eu, and Auxiliary covers ep and er. Unlisted values yield
      // false.
      switch (cameraInfo)
      {
        case Brimeto.Brasatec.Interfaces.Vision.Camera.CameraInformation.Any:
          return this.HasCapability(CapabilityId.eq) || this.HasCapability(CapabilityId.ep) || this.HasCapability(CapabilityId.er);
        case Brimeto.Brasatec.Interfaces.Vision.Camera.CameraInformation.Telescope:
          return this.HasCapability(CapabilityId.eq);
        case Brimeto.Brasatec.Interfaces.Vision.Camera.CameraInformation.Overview:
          return this.HasCapability(CapabilityId.ep);
        case Brimeto.Brasatec.Interfaces.Vision.Camera.CameraInformation.Primary:
          return this.HasCapability(CapabilityId.er);
        case Brimeto.Brasatec.Interfaces.Vision.Camera.CameraInformation.Panorama:
          return this.HasCapability(CapabilityId.eu);
        case Brimeto.Brasatec.Interfaces.Vision.Camera.CameraInformation.Auxiliary:
          return this.HasCapability(CapabilityId.ep) || this.HasCapability(CapabilityId.er);
        default:
          return false;
      }
    }

    internal void ConnectCamera()
    {
      // An existing session is disposed first, so reconnecting replaces it rather than leaving
      // two.
      if (this.PrimarySession != null)
      {
        this.PrimarySession.Dispose();
        this.PrimarySession = null;
      }
      // Client id 23 is registered into arr, which the new CameraController wraps and
      // DisconnectCamera later unregisters.
      this.instrumentHost.XnpConnection.RegisterClient((byte) 23, 0, out this.arr, true);
      this.PrimarySession = new CameraController(this.arr, this.instrumentHost);
      this.PrimarySession.ImageCaptured += new CameraController.ImageCapturedHandler(this.EnqueueCaptureItem);
      this.arr.FiEvent += new XnpFiEventHandler(this.LogEventStatus);
      // The fragment size is set only with capability fn. A failure throws while the handlers stay
      // attached and arr stays registered.
      if (!this.HasCapability(CapabilityId.fn))
        return;
      IRequestInfo requestInfo = this.PrimarySession.SetMaxFragmentSize(10000);
      if (!requestInfo.IsOk)
        throw this.instrumentHost.MapToException(requestInfo.Status, requestInfo.ErrorInfo, "Set camera max fragment size failed;", Connection.RootCauses);
    }

    internal void DisconnectCamera()
    {
      // This depends on ConnectCamera having run, and PrimarySession is used without a null check.
      if (this.arr == null)
        throw new InvalidOperationException("CCB camera Device handler object must not be null.");
      // Handlers are detached before unregistering, so no events reach this instance afterwards.
      this.arr.FiEvent -= new XnpFiEventHandler(this.LogEventStatus);
      this.PrimarySession.ImageCaptured -= new CameraController.ImageCapturedHandler(this.EnqueueCaptureItem);
      bool isConnected = this.instrumentHost.XnpConnection.IsConnected;
      // The client is unregistered only while the connection is up, but the session is disposed
      // either way.
      if (isConnected)
        this.instrumentHost.XnpConnection.UnregisterClient(this.arr);
      this.arr = null;
      this.PrimarySession.Dispose();
      this.PrimarySession = null;
    }
  }
}
