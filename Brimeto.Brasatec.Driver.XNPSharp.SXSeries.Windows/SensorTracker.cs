/*
 * Drives an instrument's tracking through a shared InstrumentSensor: it starts and stops tracking
 * on the instrument, keeps the inherited TrackingState in step, and forwards measurements as
 * tracking-observation events. StartTracking and StopTracking move the state through Starting or
 * Stopping, and set a fallback state if the instrument call fails. UpdateTrackingState lets
 * externally reported status correct the state. RaiseTrackingObservations forwards measurements
 * only while the state is Tracking, so it depends on these transitions.
 */
using System;
using System.Collections.Generic;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Observations;
using Brimeto.Brasatec.Interfaces.TotalStation;
using Brimeto.Brasatec.Interfaces.TotalStation.Observations;
using Brimeto.Brasatec.Interfaces.TotalStation.Targets;

namespace DeviceMessages
{
	internal class SensorTracker : BrasatecTrackingBase
	{
		/// <summary>
		/// Set once in the constructor; every instrument call, target lookup and command bracket
		/// goes through it.
		/// </summary>
		private readonly InstrumentSensor instrumentSensor;

		public SensorTracker(InstrumentSensor sensor) { instrumentSensor = sensor; }

		public override IEnumerable<TrackingMode> ListSupportedTrackingModes()
		{
			yield return TrackingMode.Auto;
			yield return TrackingMode.Accurate;
			yield return TrackingMode.Fast;
		}

		public override bool IsTargetSupported(ITarget target)
		{
			return IsTargetSupported(target, TrackingMode.Auto);
		}

		/// <summary>
		/// Throws for an unsupported mode or a null target; otherwise it returns true, so any
		/// non-null target passes.
		/// </summary>
		public override bool IsTargetSupported(ITarget target, TrackingMode speed)
		{
			bool isSupported = IsSupported(speed);
			if (!isSupported)
			{
				throw new ArgumentException("Given Tracking mode is not supported.", "speed");
			}

			if (target == null)
			{
				throw new ArgumentNullException("target");
			}

			return true;
		}

		/// <summary>
		/// Reapplies the current target only when it is an advanced laser pointer not in PointOnly
		/// mode; other targets, including null, are left untouched.
		/// </summary>
		private void ApplyLaserPointerMode()
		{
			ITarget target = instrumentSensor.GetInterface<IBrasatecTargets>(InterfaceTypeTotalStation.Target).GetTarget();
			if (target is ILaserPointerAdvancedTarget)
			{
				if (((ILaserPointerAdvancedTarget)target).OperationMode != LaserPointerOperationMode.PointOnly)
				{
					instrumentSensor.Instrument.ReapplyTarget(target);
				}
			}
		}

		public override void StartTracking() { StartTracking(TrackingMode.Auto); }

		public override void StartTracking(TrackingMode speed)
		{
			ITarget target = instrumentSensor.GetInterface<IBrasatecTargets>(InterfaceTypeTotalStation.Target).GetTarget();
			if (target == null)
			{
				throw new NoTargetConfiguredException();
			}

			if (!IsTargetSupported(target, speed))
			{
				throw new TargetNotSupportedException();
			}

			// Ends any tracking already running before the new start; this call sits outside the
			// command bracket and the try block.
			instrumentSensor.Instrument.EndTracking();
			instrumentSensor.CommandBegin("StartTracking");
			try
			{
				TrackingState = TrackingState.Starting;
				instrumentSensor.Instrument.BeginTracking(ToOutputRate(speed));
				ApplyLaserPointerMode();
				TrackingState = TrackingState.Tracking;
			}
			catch (Exception ex)
			{
				// On failure the state drops to Stopped rather than staying at Starting.
				TrackingState = TrackingState.Stopped;
				((SensorBase)instrumentSensor).LogAndThrowException(Logger.GetMethodName("StartTracking"), ex, "", "");
			}
			finally
			{
				// Runs on success and failure alike, pairing the CommandBegin above.
				instrumentSensor.CommandEnd();
			}
		}

		/// <summary>
		/// Auto and any unlisted mode fall to the default; e.g. Fast gives OutputRate.d and
		/// Accurate gives OutputRate.c.
		/// </summary>
		private OutputRate ToOutputRate(TrackingMode mode)
		{
			switch (mode)
			{
				case TrackingMode.Accurate:
					return OutputRate.c;
				case TrackingMode.Fast:
					return OutputRate.d;
				default:
					return OutputRate.b;
			}
		}

		public override void StopTracking()
		{
			instrumentSensor.CheckConnected();
			try
			{
				TrackingState = TrackingState.Stopping;
				instrumentSensor.Instrument.EndTracking();
				ApplyLaserPointerMode();
				TrackingState = TrackingState.Stopped;
			}
			catch (Exception ex)
			{
				// A failed stop restores Tracking rather than leaving the state at Stopping.
				TrackingState = TrackingState.Tracking;
				((SensorBase)instrumentSensor).LogAndThrowException(Logger.GetMethodName("StopTracking"), ex, "", "");
			}

			instrumentSensor.Instrument.ReleaseTracking();
		}

		/// <summary>
		/// Only flips between Stopped and Tracking; Starting and Stopping are left alone, so a
		/// start or stop in progress is not overwritten.
		/// </summary>
		internal void UpdateTrackingState(bool tracking)
		{
			if (tracking && TrackingState == TrackingState.Stopped)
			{
				TrackingState = TrackingState.Tracking;
			}

			if (!tracking && TrackingState == TrackingState.Tracking)
			{
				TrackingState = TrackingState.Stopped;
			}
		}

		/// <summary>
		/// Measurements are dropped unless the state is Tracking; with tilt out of range the event
		/// still fires, carrying an InvalidTrackingObservationsException with only the tilt flag
		/// set.
		/// </summary>
		internal void RaiseTrackingObservations(IObservationContainer measurement, bool tiltOutOfRange)
		{
			if (TrackingState != TrackingState.Tracking)
			{
				return;
			}

			TrackingObservationsEventArgs trackingObservationsEventArgs;
			if (tiltOutOfRange)
			{
				InvalidTrackingObservationsException ex = new InvalidTrackingObservationsException(measurement, tiltOutOfRange, false, false, false);
				trackingObservationsEventArgs = new TrackingObservationsEventArgs(measurement, ex);
			}
			else
			{
				trackingObservationsEventArgs = new TrackingObservationsEventArgs(measurement, null);
			}

			OnNewTrackingObservations(trackingObservationsEventArgs);
		}
	}
}
