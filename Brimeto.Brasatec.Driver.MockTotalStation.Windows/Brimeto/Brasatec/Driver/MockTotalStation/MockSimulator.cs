using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Observations;
using Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Search;
using Brimeto.Brasatec.Driver.MockBase;
using Brimeto.Brasatec.Interfaces.Joystick;
using Brimeto.Brasatec.Interfaces.TotalStation;
using Brimeto.Brasatec.Interfaces.TotalStation.Observations;

namespace Brimeto.Brasatec.Driver.MockTotalStation
{
    /// <summary>
    /// Provides a simulator for the mock total station driver.
    /// </summary>
    public class MockSimulator : MockSimulatorBase
    {
        bool _isSearchCanceled = false;

        /// <summary>
        /// Indicates if the simulator should return tracking observations if the instrument is in tracking mode.
        /// </summary>
        bool _isTracking = false;

        /// <summary>
        /// Occurs each time the timer ticks and there is any change in the idle angles since the previous tick
        /// </summary>
        public event EventHandler<IdleAnglesEventArgs> IdleAnglesChanged;

        /// <summary>
        /// Occurs each time the timer ticks and IsTracking is set to true and therefore the whole set of observations are returned.
        /// </summary>
        public event EventHandler<TrackingObservationsEventArgs> TrackingObservations;

        /// <summary>
        /// Occurs each time the timer ticks.
        /// </summary>
        public event EventHandler<EventArgs> TimerTicks;

        /// <summary>
        /// Gets a set of observations based on the desired measurement type.
        /// </summary>
        public IObservationContainer Measure(MeasurementSettings settings)
        {
            // The tracking state is captured before StopTracking clears it, so tracking is resumed
            // only if it was on when the call began.
            bool tracking = _isTracking;
            if (tracking)
            {
                StopTracking();
            }

            //If the instrument is busy, then idle angles event should not be fired until the reading is done.
            IsBusy = true;
            // The timer is suspended so no tick fires while the observation set is built. It is
            // resumed only after IsBusy is cleared.
            SuspendInstrumentTimer();

            var obsAngle = new AngleObservation(GetRandomizedIdleAngles());
            var allObservations = new List<IObservation> { obsAngle };
            DistanceObservation observationDistance;

            // Every other measurement type returns the angle observation alone.
            if ((settings.MeasurementType == MeasurementType.DistanceAndAngle))
            {
                //No change to the idle angles while measuring
                observationDistance = new DistanceObservation(GetRandomizedDistance());
                allObservations.Add(observationDistance);
            }

            IsBusy = false;
            ResumeInstrumentTimer();

            if (tracking)
            {
                StartTracking();
            }

            return new ObservationContainer(allObservations.ToArray());
        }

        /// <summary>
        /// Starts the joystick corresponding to the direction and speed of preset values.
        /// Tracking is paused while the joystick is started.
        /// </summary>
        /// <param name="turn">Direction of turn</param>
        /// <param name="speed">Speed of turn</param>
        public override void StartJoystick(DirectionPreset turn, int speed)
        {
            bool tracking = _isTracking;
            if (tracking)
            {
                StopTracking();
            }
            base.StartJoystick(turn, speed);
            if (tracking)
            {
                StartTracking();
            }
        }
        /// <summary>
        /// Starts the joystick at the given speed.
        /// Tracking is paused while the joystick is started.
        /// </summary>
        /// <param name="horizontalSpeed">Horizontal speed in radians/sec</param>
        /// <param name="verticalSpeed">Vertical speed in radians/sec</param>
        public override void StartJoystick(double horizontalSpeed, double verticalSpeed)
        {
            bool tracking = _isTracking;
            if (tracking)
            {
                StopTracking();
            }
            base.StartJoystick(horizontalSpeed, verticalSpeed);
            if (tracking)
            {
                StartTracking();
            }
        }

        /// <summary>
        /// Changes the face (Face 1/Face 2) of the instrument according to the current direction.
        /// </summary>
        public void ChangeFace()
        {
            bool tracking = _isTracking;
            if (tracking)
            {
                StopTracking();
            }

            var currentAngles = GetRandomizedIdleAngles();
            // A face change turns the horizontal angle half a circle and mirrors the vertical
            // angle about the full circle. Example: H 1.0, V 1.4 becomes H 1.0+π, V 2π-1.4. The
            // horizontal angle is not wrapped back into one turn.
            var newHorizontalAngle = currentAngles.HorizontalAngle + Math.PI;
            var newVerticalAngle = (2 * Math.PI) - currentAngles.VerticalAngle;

            TurnTo(new SphericalAngles(newHorizontalAngle, newVerticalAngle), null);

            if (tracking)
            {
                StartTracking();
            }
        }

        /// <summary>
        /// Starts tracking.
        /// </summary>
        public void StartTracking()
        {
            // Starting and stopping tracking each wait 200 ms. This makes every method that pauses
            // tracking take at least 400 ms longer.
            WaitTimeOut(200);

            _isTracking = true;
        }

        /// <summary>
        /// Stops tracking.
        /// </summary>
        public void StopTracking()
        {
            // The flag is cleared before the wait, so ticks during the wait no longer raise
            // TrackingObservations.
            _isTracking = false;
            WaitTimeOut(200);
        }

        /// <summary>
        /// Searches for a target on the whole area.
        /// </summary>
        /// <param name="searchParameter">Horizontal and Vertical search angle in radians.</param>
        /// <returns>Returns a message indicating the result of the search.</returns>
        public string Search(SearchParameterRelativeAngles searchParameter)
        {
            bool tracking = _isTracking;
            if (tracking)
            {
                StopTracking();
            }

            IsBusy = true;

            var currentAngles = GetRandomizedIdleAngles();

            var startHorizontalAngle = currentAngles.HorizontalAngle - searchParameter.HorizontalAngle;
            var startVerticalAngle = currentAngles.VerticalAngle - searchParameter.VerticalAngle;
            var endHorizontalAngle = currentAngles.HorizontalAngle + searchParameter.HorizontalAngle;
            var endVerticalAngle = currentAngles.VerticalAngle + searchParameter.VerticalAngle;
            // Width is split into ten steps, so the scan makes about eleven columns. Example:
            // HorizontalAngle 0.5 gives a step of 0.1 from current-0.5 to current+0.5. A zero or
            // negative width would give a step of zero or less, so the loop would never advance
            // without the 0.01 floor.
            var horizontalAngleStep = 2 * searchParameter.HorizontalAngle / 10;
            //Step should be 0.01 at minimum to avoid from infinite loop.
            horizontalAngleStep = Math.Max(0.01, horizontalAngleStep);
            var verticalAngleStep = 2 * searchParameter.VerticalAngle / 10;
            //Step should be 0.01 at minimum to avoid from infinite loop.
            verticalAngleStep = Math.Max(0.01, verticalAngleStep);

            var loopHorizontalAngle = startHorizontalAngle;
            // Each column sweeps every vertical step before moving on, so a full area search makes
            // about 11 x 11 positions at 200 ms each, roughly 24 seconds.
            while (loopHorizontalAngle <= endHorizontalAngle)
            {
                var loopVerticalAngle = startVerticalAngle;
                while (loopVerticalAngle <= endVerticalAngle)
                {
                    // Setting IdleAngles moves the simulated instrument, so timer ticks during the
                    // search report the scan position.
                    IdleAngles = new SphericalAngles(loopHorizontalAngle, loopVerticalAngle);
                    WaitTimeOut(200);
                    // The flag is only read here, after each wait, so a StopSearch from another
                    // thread takes effect within one 200 ms step. The flag stays set until
                    // ResetSearch is called, so every later search returns at once.
                    if (_isSearchCanceled)
                    {
                        // A cancelled search returns without calling StartTracking, so tracking
                        // that was running before the search stays off.
                        IsBusy = false;
                        return "Search canceled";
                    }
                    loopVerticalAngle += verticalAngleStep;
                }
                loopHorizontalAngle += horizontalAngleStep;
            }
            IsBusy = false;

            if (tracking)
            {
                StartTracking();
            }
            // An empty string means the search ran to the end without being cancelled.
            return "";
        }

        /// <summary>
        /// Searches for a target on a horizontal line.
        /// </summary>
        /// <param name="searchParameter">Horizontal search angle in radians.</param>
        /// <returns>Returns a message indicating the result of the search.</returns>
        public string SearchHorizontal(SearchParameterHorizontalAngle searchParameter)
        {
            bool tracking = _isTracking;
            if (tracking)
            {
                StopTracking();
            }

            IsBusy = true;

            var currentAngles = GetRandomizedIdleAngles();
            var startHorizontalAngle = currentAngles.HorizontalAngle - searchParameter.HorizontalAngle;
            var endHorizontalAngle = currentAngles.HorizontalAngle + searchParameter.HorizontalAngle;
            var horizontalAngleStep = 2 * searchParameter.HorizontalAngle / 10;
            //Step should be 0.01 at minimum to avoid from infinite loop.
            horizontalAngleStep = Math.Max(0.01, horizontalAngleStep);
            // The line search always runs at a vertical angle of zero, whatever the current
            // vertical angle is.
            var vertAngle = 0.0;

            var loopHorizontalAngle = startHorizontalAngle;
            while (loopHorizontalAngle <= endHorizontalAngle)
            {
                IdleAngles = new SphericalAngles(loopHorizontalAngle, vertAngle);
                WaitTimeOut(200);
                // This is the same cancel check as in the area search, and it also leaves tracking
                // stopped.
                if (_isSearchCanceled)
                {
                    IsBusy = false;
                    return "Search canceled";
                }
                loopHorizontalAngle += horizontalAngleStep;
            }
            IsBusy = false;

            if (tracking)
            {
                StartTracking();
            }
            return "";
        }

        /// <summary>
        /// Resets any pending cancel request.
        /// </summary>
        public void ResetSearch()
        {
            _isSearchCanceled = false;
        }

        /// <summary>
        /// Stops any pending or continuous search.
        /// Can be used from another thread to stop a running search.
        /// </summary>
        public void StopSearch()
        {
            _isSearchCanceled = true;
        }

        /// <summary>
        /// On every tick the current angles are reported. While tracking is on and a handler is
        /// attached, a full angle and distance set is also reported.
        /// </summary>
        protected override void OnInstrumentTimerTicks()
        {
            base.OnInstrumentTimerTicks();

            var angleObservation = new AngleObservation(GetRandomizedIdleAngles());
            // The event fires on every tick, even when the angles have not changed.
            IdleAnglesChanged?.Invoke(this, new IdleAnglesEventArgs(angleObservation.Angles));

            if (_isTracking && TrackingObservations != null)
            {
                //Distance has no change due to angle change
                var distanceObservation = new DistanceObservation(100.0 + Rnd.NextDouble()*10.0);

                TrackingObservations.Invoke(this,
                    new TrackingObservationsEventArgs(
                        new ObservationContainer(new IObservation[] { angleObservation, distanceObservation }), null));
            }

            // TimerTicks handlers receive null rather than EventArgs.Empty.
            TimerTicks?.Invoke(this, null);
        }
    }
}
