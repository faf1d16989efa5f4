/*
 * Simulates total-station tracking on top of a MockSensor and its simulator. The constructor
 * subscribes to the simulator's tracking observation event, and each event is handed on unchanged
 * to the base class. StartTracking validates the sensor, the configured target and the mode, then
 * sets the simulator's instrument timer and starts it. StopTracking stops the simulator. Both
 * methods keep TrackingState in step and roll it back if anything throws.
 */
using System;
using System.Collections.Generic;
using Brimeto.Brasatec;
using Brimeto.Brasatec.Driver.MockBase;
using Brimeto.Brasatec.Driver.MockTotalStation;
using Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Observations;
using Brimeto.Brasatec.Interfaces.TotalStation;
using Brimeto.Brasatec.Interfaces.TotalStation.Observations;
using Brimeto.Brasatec.Interfaces.TotalStation.Targets;

namespace CalibrationHosting
{
    /// <summary>
    /// Enables setting the tracking state of the total station.
    /// </summary>
    internal class MockTrackingObservations : BrasatecTrackingBase
    {
        private readonly MockSensor _sensor;

        public MockTrackingObservations(MockSensor sensor)
        {
            _sensor = sensor;
            // Each TrackingObservations event the simulator raises is forwarded through
            // SimulatorOnTrackingObservations.
            _sensor.Simulator.TrackingObservations += SimulatorOnTrackingObservations;
        }

        /// <summary>
        /// IEnumerable with all supported combinations of tracking state and tracking modes.
        /// </summary>
        /// <returns>An IEnumerable.</returns>
        public override IEnumerable<TrackingMode> ListSupportedTrackingModes()
        {
            yield return TrackingMode.Fast;
            yield return TrackingMode.Slow;
            yield return TrackingMode.Aggressive;
        }

        public override bool IsTargetSupported(ITarget target)
        {
            // Checks against Fast, which is also the mode the parameterless StartTracking uses.
            return IsTargetSupported(target, TrackingMode.Fast);
        }

        /// <summary>
        /// Checks if the given target and tracking mode are supported.
        /// </summary>
        /// <param name="target">The target.</param>
        /// <param name="speed">The tracking speed.</param>
        /// <returns>True if target and tracking mode are supported.</returns>
        public override bool IsTargetSupported(ITarget target, TrackingMode speed)
        {
            // The mode is checked before the target, so an unsupported mode throws even when
            // target is null.
            if (!IsSupported(speed))
            {
                throw new ArgumentException("Given tracking mode is not supported", "speed");
            }

            if (target == null)
            {
                throw new ArgumentNullException("Target");
            }

            // Finelock prism targets are refused in every mode, and any other non-null target is
            // accepted in all three listed modes.
            if (target is IPrismFinelockTarget)
            {
                return false;
            }

            switch (speed)
            {
                case TrackingMode.Fast:
                case TrackingMode.Slow:
                case TrackingMode.Aggressive:
                    return true;
                default:
                    throw new ArgumentException("Tracking speed is unknown.", "speed");
            }
        }

        public override void StartTracking()
        {
            // Fast is the default mode.
            StartTracking(TrackingMode.Fast);
        }

        public override void StartTracking(TrackingMode speed)
        {
            // Sensor errors surface before TrackingState changes, so a failure here leaves the
            // state as it was.
            _sensor.ThrowSensorErrors();

            try
            {
                TrackingState = TrackingState.Start;

                ITarget target =
                    _sensor.GetInterface<IBrasatecTargets>(new InterfaceType<IBrasatecTargets>("Target")).GetTarget();

                if (target == null)
                {
                    throw new NoTargetConfiguredException();
                }

                // Uses the Fast overload rather than speed; the result is the same because only
                // the target's type decides support.
                if (!IsTargetSupported(target))
                {
                    throw new TargetNotSupportedException();
                }

                // The interval comes from GetTrackingMode, e.g. Slow gives 250.0, cast to int 250;
                // an unknown mode throws here.
                _sensor.Simulator.SetInstrumentTimer((int)GetTrackingMode(speed));

                _sensor.Simulator.StartTracking();

                TrackingState = TrackingState.Tracking;
            }
            catch
            {
                // Any failure after Start, including a missing or unsupported target, resets the
                // state to Stop and rethrows the original exception.
                TrackingState = TrackingState.Stop;
                throw;
            }
        }

        /// <summary>
        /// Maps each mode to a timer value: Fast 500, Slow 250, Aggressive 125.
        /// </summary>
        private double GetTrackingMode(TrackingMode speed)
        {
            switch (speed)
            {
                case TrackingMode.Fast:
                    return 500;
                case TrackingMode.Slow:
                    return 250;
                case TrackingMode.Aggressive:
                    return 125;
                default:
                    throw new ArgumentException("Tracking mode unknown.", "speed");
            }
        }

        public override void StopTracking()
        {
            // Sensor errors are raised before the state changes, so a failure here leaves
            // TrackingState untouched.
            _sensor.ThrowSensorErrors(true);

            try
            {
                TrackingState = TrackingState.Stopping;
                _sensor.Simulator.StopTracking();
                TrackingState = TrackingState.Stop;
            }
            catch
            {
                // If stopping fails, the state reverts to Tracking and the exception propagates.
                TrackingState = TrackingState.Tracking;
                throw;
            }
        }

        /// <summary>
        /// Pass through of new tracking observations.
        /// </summary>
        /// <param name="sender">The sender.</param>
        /// <param name="e">The event args.</param>
        private void SimulatorOnTrackingObservations(object sender, TrackingObservationsEventArgs e)
        {
            OnNewTrackingObservations(e);
        }
    }
}
