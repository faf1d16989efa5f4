/*
 * Translates between the host's target objects and the instrument's target settings, and runs
 * measurements on the instrument. BuildTarget reads the active target from the device and builds a
 * matching target object. ApplyTarget pushes a chosen target back to the device.
 * MeasureObservations sends a measure request, waits for its completion event, and turns the
 * returned data into observations, throwing when the status is not Ok. The shared angleState
 * record ties these together: target methods set its enabled, locked and focus flags, and
 * measuring reads the enabled flag and keeps the last deviations used.
 */
using System;
using System.Collections.Generic;
using Brimeto.Brasatec;
using Brimeto.Brasatec.Driver.SXSeries;
using Brimeto.Brasatec.Driver.XNPCommon;
using Brimeto.Brasatec.Interfaces.TotalStation.Targets;
using Brimeto.Brasatec.Interfaces.TotalStation.Observations;
using Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Observations;
using Brimeto.Types;


namespace DeviceMessages
{
    internal partial class SxSeriesInstrument : WelvotroInstrument
    {
        private const TargetType ManualModePrismTarget = (TargetType)7;
        private const TargetType AutoModePrismTarget = (TargetType)9;

        /// <summary>
        /// Asks the device which target is active and then reads only the settings for that kind.
        /// Direct reflex sets angleState.IsEnabled, prism clears it, and any other active target
        /// yields null and leaves angleState unchanged.
        /// </summary>
        internal void BuildTarget(out ITarget target, IBrasatecTargets targets)
        {
            GetActiveTargetResponse activeTargetResponse;
            SendRequestForResponse<GetActiveTargetResponse>(new GetActiveTargetRequest(), out activeTargetResponse);

            if (activeTargetResponse.CurrentTarget == ActiveTarget.DirectReflex)
            {
                angleState.IsEnabled = true;

                if (IsLaserOn())
                {
                    GetDrTarget2Response laserResponse;
                    SendRequestForResponse<GetDrTarget2Response>(new GetDrTarget2Request(), out laserResponse);

                    var ct = (ILaserPointerAdvancedTarget)targets.CreateTarget(TargetType.LaserPointerAdvanced);
                    // A power mode not listed here leaves OperationMode at its default and keeps
                    // the previous IsLocked value.
                    switch (laserResponse.DrTarget2.PowerMode)
                    {
                        case LaserPointerPowerMode.Standard:
                            ct.OperationMode = LaserPointerOperationMode.Standard;
                            angleState.IsLocked = false;
                            break;
                        case LaserPointerPowerMode.Alignment:
                            ct.OperationMode = LaserPointerOperationMode.Alignment;
                            angleState.IsLocked = true;
                            break;
                        case LaserPointerPowerMode.Positioning:
                            // Positioning becomes Rtk when the flashing mode is nonzero and Helmer
                            // when it is zero.
                            ct.OperationMode = laserResponse.DrTarget2.FlashingMode != 0 ? LaserPointerOperationMode.Rtk : LaserPointerOperationMode.Helmer;
                            angleState.IsLocked = true;
                            break;
                    }
                    target = ct;
                    return;
                }

                GetDrTargetResponse drResponse;
                SendRequestForResponse<GetDrTargetResponse>(new GetDrTargetRequest(), out drResponse);

                var brasatecDrTarget = (IDirectReflexTarget)targets.CreateTarget(TargetType.DirectReflex);
                brasatecDrTarget.UseLaserPointer = drResponse.DrTarget.LaserPointer == LaserPointer.On;
                // Without the advanced laser, the lock flag mirrors whether the laser pointer is
                // on.
                angleState.IsLocked = brasatecDrTarget.UseLaserPointer;
                target = brasatecDrTarget;
                return;
            }

            if (activeTargetResponse.CurrentTarget != ActiveTarget.Prism)
            {
                target = null;
                return;
            }

            angleState.IsEnabled = false;

            PrismTargetResponse prismResponse;
            SendRequestForResponse<PrismTargetResponse>(new PrismTargetRequest(), out prismResponse);
            // Only long-range lock mode gets an advanced prism target; every other lock mode maps
            // to the plain prism target.
            if (prismResponse.PrismTarget.LockMode != LockMode.LongRange)
            {
                target = targets.CreateTarget(TargetType.Prism);
                return;
            }

            var brasatecPrismTarget = (IPrismAdvancedTarget)targets.CreateTarget(TargetType.PrismAdvanced);
            brasatecPrismTarget.WorkingMode = WorkingMode.IrLongRange;
            target = brasatecPrismTarget;
        }

        /// <summary>
        /// Only a laser-pointer target in a mode other than Standard depends on session readiness;
        /// every other target passes.
        /// </summary>
        internal bool ValidateTarget(ITarget target)
        {
            var targetType = target.TargetType;
            if ((targetType == TargetType.LaserPointerAdvanced) && ((ILaserPointerAdvancedTarget)target).OperationMode != LaserPointerOperationMode.Standard)
            {

                return PrimarySession.IsReadyForCapture();
            }

            return true;
        }

        /// <summary>
        /// Focus is reset to off before dispatching, so only the two custom prism types end with
        /// manual or auto focus. Any unlisted type throws before a request is sent.
        /// </summary>
        internal void ApplyTarget(ITarget target)
        {
            angleState.Mode = FocusMode2.FocusOff;
            switch (target.TargetType)
            {
                case TargetType.DirectReflex: ApplyDirectReflex((IDirectReflexTarget)target); break;
                case TargetType.Prism: ApplyDefaultTarget(); break;
                case TargetType.PrismAdvanced: ApplyPrismTarget((IPrismAdvancedTarget)target); break;

                // The prism is applied first, and the focus mode is then set over the reset done
                // above.
                case ManualModePrismTarget:
                    ApplyPrismTarget((IPrismAdvancedTarget)target);
                    angleState.Mode = FocusMode2.FocusManual;
                    break;

                case AutoModePrismTarget:
                    ApplyPrismTarget((IPrismAdvancedTarget)target);
                    angleState.Mode = FocusMode2.FocusAuto;
                    break;

                case TargetType.LaserPointerAdvanced: ApplyLaserPointerTarget((ILaserPointerAdvancedTarget)target); break;

                default: throw new ArgumentException("Invalid target type.");
            }
        }

        /// <summary>
        /// With the laser on, a request is sent only when the stored lock flag differs from the
        /// target's laser-pointer choice, so repeated calls with the same choice send nothing. With
        /// the laser off, the pointer is always switched off and the lock is cleared.
        /// </summary>
        private void ApplyDirectReflex(IDirectReflexTarget brasatecDrTarget)
        {
            if (IsLaserOn())
            {
                var laserRequest = new SetActiveTargetDr2Request(new LaserPointerSettings
                {
                    PowerMode = LaserPointerPowerMode.Standard,
                    FlashingMode = LaserPointerFlashingMode.Off
                });

                if (angleState.IsLocked != brasatecDrTarget.UseLaserPointer)
                {
                    SendRequest(laserRequest);
                    angleState.IsLocked = brasatecDrTarget.UseLaserPointer;
                }
            }
            else
            {
                var drRequest = new SetActiveDrTargetRequest(new LaserPointerValue { LaserPointer = LaserPointer.Off });
                SendRequest(drRequest);
                angleState.IsLocked = false;
            }

            angleState.IsEnabled = true;
        }

        /// <summary>
        /// Selects the prism with standard lock mode and clears the enabled and locked flags, as
        /// ApplyPrismTarget does for a standard working mode.
        /// </summary>
        private void ApplyDefaultTarget()
        {
            var prismRequest = new SetActiveTargetPrismRequest(new LockModeValue { LockMode = LockMode.Standard });
            SendRequest(prismRequest);
            angleState.IsEnabled = false;
            angleState.IsLocked = false;
        }

        private void ApplyPrismTarget(IPrismAdvancedTarget brasatecPrismTarget)
        {
            var prismKind = LockMode.Standard;

            // An unsupported working mode throws before any request is sent, so device state and
            // angleState stay unchanged.
            switch (brasatecPrismTarget.WorkingMode)
            {
                case WorkingMode.Standard: prismKind = LockMode.Standard; break;
                case WorkingMode.IrLongRange: prismKind = LockMode.LongRange; break;
                default: throw new ArgumentException("Invalid target working mode.");
            }

            var prismRequest = new SetActiveTargetPrismRequest(new LockModeValue { LockMode = prismKind });
            SendRequest(prismRequest);
            angleState.IsEnabled = false;
            angleState.IsLocked = false;
        }

        /// <summary>
        /// The prism state is refreshed only when the averaged flag actually changes, so repeated
        /// reports of the same lock state cause no refresh.
        /// </summary>
        private void SetLockStatus(LockState lockStatus)
        {
            var oldTrackingStatus = angleState.IsAveraged;
            angleState.IsAveraged = lockStatus == LockState.Locked;
            if (oldTrackingStatus == angleState.IsAveraged) return;
            instrumentHost.GetInterfaceInternal<TargetManager>().RefreshPrismState();
        }

        internal bool IsLocked()
        {
            return angleState.IsAveraged;
        }

        /// <summary>
        /// Blocks until the flash-complete event arrives, waiting up to 8000 in the same timeout
        /// unit as the other awaited requests.
        /// </summary>
        internal void StartFlashing(int flashes)
        {
            var flashRequest = new LaserPointerAckFlashRequest((TU8)flashes);
            LaserPointerAckFlashCompleteEvent flashComplete;
            SendRequestAndAwaitEvent<LaserPointerAckFlashCompleteEvent>(flashRequest, 8000, out flashComplete);
        }

        public double GetMinimumRange()
        {
            return 0;
        }

        public double GetMaximumRange()
        {
            return 5;
        }

        /// <summary>
        /// The device reports the time in milliseconds, which is converted to seconds; for example,
        /// 1500 becomes 1.5.
        /// </summary>
        public double GetTimeSeconds()
        {
            GetPredictiveTrackingTimeResponse response;
            SendRequestForResponse<GetPredictiveTrackingTimeResponse>(new GetPredictiveTrackingTimeRequest(), out response);
            return TimeSpan.FromMilliseconds(Convert.ToDouble((int)response.Time)).TotalSeconds;
        }

        /// <summary>
        /// Seconds are scaled to milliseconds and rounded by Convert.ToInt32; for example, 0.25
        /// becomes 250.
        /// </summary>
        public void SetDelay(double time)
        {
            var setDelay = new SetPredictiveTrackingTimeRequest((TU32)Convert.ToInt32(time * 1000));
            SendRequest(setDelay);
        }

        /// <summary>
        /// Starts a relative search of the given width and height and blocks until the
        /// search-complete event arrives. Wrong-mode and not-found results become exceptions, and
        /// any other result returns normally.
        /// </summary>
        internal void SetSearchWindow(double width, double height)
        {
            SearchCompleteEvent searchResponse;

            var searchRequest = new StartSearchRelativeRequest((TD64)width, (TD64)height);
            SendRequestAndAwaitEvent<SearchCompleteEvent>(searchRequest, 120 * 1000, out searchResponse);
            if (searchResponse.Result == SearchResult.WrongMode) throw new WorkingModeException();
            if (searchResponse.Result == SearchResult.NotFound) throw new NoTargetException("Target not found.");
        }

        internal void Stop()
        {
            SendRequest(new StopSearchRequest());
        }

        internal void SignalReset()
        {
            instrumentHost.XnpConnection.EventResetEvent.Set();
        }

        /// <summary>
        /// True when either the sensor-error or the communication-error capability is present.
        /// </summary>
        internal bool IsInErrorState()
        {
            return HasCapability(CapabilityId.SensorError) || HasCapability(CapabilityId.CommunicationError);
        }

        /// <summary>
        /// Returns the distance deviation stored by the last measurement that completed with status
        /// Ok.
        /// </summary>
        public double GetStdDevDistance()
        {
            return angleState.Offset5;
        }

        public double GetStdDevDirection()
        {
            return angleState.Offset6;
        }

        internal void Abort()
        {
            SendRequest(new FireLastMeasurementRequest());
        }

        /// <summary>
        /// A zero distance deviation means the previously stored value is reused. Both deviations
        /// are stored only after BuildObservations returns, so a measurement that throws leaves the
        /// stored values unchanged.
        /// </summary>
        internal IObservationContainer MeasureObservations(bool anglesAndDistances, double stdDevDist, double stdDevDir)
        {
            MeasureCompleteEvent2 measResult;

            // Angles-only measurements are built with IsApproved false, because that flag requires
            // the angles-and-distance mode.
            var mode = anglesAndDistances ? MeasureMode.AnglesAndDistance : MeasureMode.AnglesOnly;

            if (Math.Abs(stdDevDist) < double.Epsilon)
            {
                stdDevDist = GetStdDevDistance();
            }

            // Both deviations are converted with ToScaledValue before they are sent; the stored
            // fields keep the unscaled values.
            var stdRequest = new DistanceDeviation((TD64)ToScaledValue(stdDevDist), (TD64)ToScaledValue(stdDevDir));
            SendRequestAndAwaitEvent<MeasureCompleteEvent2>(new MeasureRequest2 { Mode = mode, StandardDeviation = stdRequest }, 12000, out measResult);
            var observations = BuildObservations(measResult.Data, mode == MeasureMode.AnglesAndDistance, angleState.IsEnabled);

            angleState.Offset5 = stdDevDist;
            angleState.Offset6 = stdDevDir;

            return new ObservationContainer(observations);
        }

        /// <summary>
        /// Fills a CalibrationRecord from the raw survey data and passes it to the two-argument
        /// overload. The status is checked only afterwards, so the invalid-angle and
        /// invalid-distance exceptions can carry the observations already built.
        /// </summary>
        private IEnumerable<IObservation> BuildObservations(SurveyObservation data, bool anglesAndDistance, bool isDR)
        {
            var observationData = default(CalibrationRecord);

            // The timestamp and duration are filled only when both the time and the counter parsed
            // successfully.
            observationData.IsComplete = data.Time.ParsedOk && data.Counter.ParsedOk;
            // The distance is approved only in angles-and-distance mode and only when the distance
            // status is Ok.
            observationData.IsApproved = anglesAndDistance && data.DistData.Status == DistanceStatus.Ok;
            observationData.IsStored = data.AngleData.Status == MeasureStatus.Valid;
            observationData.Reading1 = FromScaledValue((uint)data.DistData.SlopeDistance);
            observationData.Reading2 = Helper.CorrectedRadianAngle((double)data.AngleData.HorizontalAngle);
            observationData.Reading3 = Helper.CorrectedRadianAngle((double)data.AngleData.VerticalAngle);
            observationData.Reading4 = FromScaledValue((double)data.StdDev.Distance);
            observationData.Reading5 = FromScaledValue((double)data.StdDev.Across);

            // A tilt status of zero or Corrected marks the record as flagged, and only flagged
            // records receive the sighting and trunnion tilt values below.
            observationData.IsFlagged = data.TiltData.Status == 0 || data.TiltData.Status == MeasurementStatus.Corrected;
            observationData.IsDefault = false;
            if (observationData.IsComplete)
            {
                Helper.SyncTimeToUtcDateTime(data.Time, Connection.SensorSystemTimeOffset, out observationData.Timestamp);
                observationData.Duration = data.Counter.Value;
            }

            if (observationData.IsFlagged)
            {
                observationData.Offset.DeltaX = (double)data.TiltData.Sighting;
                observationData.Offset.DeltaY = (double)data.TiltData.Trunnion;
            }

            var observations = BuildObservations(observationData, false);

            // Only Ok returns the observations. The two invalid statuses throw with the
            // observations attached and with different boolean flags, while no-target, lost-target
            // and no-distance throw without them. Any other status becomes a general exception
            // that includes the status value.
            switch (data.Status)
            {
                case ObservationStatus.Ok: break;
                case ObservationStatus.AngleInvalid: throw new InvalidMeasurementException(new ObservationContainer(observations), false, true, false, false);
                case ObservationStatus.NoTarget: throw new NoTargetException("No Target");
                case ObservationStatus.TargetLost: throw new TargetLostException("Target lost");
                case ObservationStatus.DistanceInvalid: throw new InvalidMeasurementException(new ObservationContainer(observations), true, false, false, false);
                case ObservationStatus.NoDistance: throw new NoTargetException("No distance could be retrieved");
                default: throw new BrasatecException(string.Format("MeasureData.Status unexpected: {0}", data.Status), 0);
            }

            return observations;
        }
    }
}
