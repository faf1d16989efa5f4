using System;
using System.Threading;
using Brimeto.Brasatec.Interfaces.Joystick;
using Brimeto.Brasatec.Interfaces.Tilt;

namespace Brimeto.Brasatec.Driver.MockBase
{
    /// <summary>
    /// Provides fields and methods common to all the mock driver simulators.
    /// </summary>
    public abstract partial class MockSimulatorBase : IDisposable
    {
        private readonly Random rnd = new Random();      
        private readonly ManualResetEvent instrumentTimerStoppedEvent 
            = new ManualResetEvent(false);
        private readonly ManualResetEvent isBusyEnabledEvent 
            = new ManualResetEvent(false);
        private readonly double _distance;
        private readonly double _tiltOffsetX;
        private readonly double _tiltOffsetY;
        private double _hAngleAdjustment;

        private bool isDisposed;
        private int instrumentUpdateInterval = 500;
        private bool pauseInstrumentTimer;

        private SphericalAngles _idleAngles;
        private double _hAngleStep;
        private double _vAngleStep;
        
        private bool _isBusy;

        private EventHandler _instrumentTimerTicks;
        private EventHandler<TiltChangedEventArgs> _tiltChanged;

        /// <summary>
        /// Initializes the simulator with randomized idle angles, distance and tilt offsets
        /// and starts the instrument timer thread.
        /// </summary>
        protected MockSimulatorBase()
        {
            // The horizontal angle starts within ±2.5 degrees of 0 and the vertical angle within
            // 87.5 to 92.5 degrees. Both are stored in radians.
            _idleAngles = new SphericalAngles((0d + (Rnd.NextDouble() - 0.5) * 5) / 180 * Math.PI,
                                              (90d + (Rnd.NextDouble() - 0.5) * 5) / 180 * Math.PI);

            // The distance is fixed per instance in the range 7.5 to 12.5. Reads add only ±0.0005
            // of noise.
            _distance = 10 + (Rnd.NextDouble() - 0.5) * 5;
            // Each tilt offset is fixed per instance within ±0.15 degrees, in radians.
            _tiltOffsetX = (Rnd.NextDouble() - 0.5) * 0.3 / 180 * Math.PI;
            _tiltOffsetY = (Rnd.NextDouble() - 0.5) * 0.3 / 180 * Math.PI;

            // The thread is created with default settings, so it is a foreground thread and keeps
            // the process alive until Dispose ends its loop.
            var timerThread = new Thread(RunInstrumentTimer);
            timerThread.Start();
        }

        /// <summary>
        /// Sent when the InstrumentTimerTicks occurs. Time span between firing is defined
        /// by instrumentUpdateInterval. Raised by implementors by calling OnInstrumentTimerTicks. 
        /// </summary>
        public event EventHandler InstrumentTimerTicks
        {
            // Lock-free subscribe. If another thread changes the field between the read and the
            // exchange, CompareExchange returns the newer value and the loop retries with it.
            add
            {
                EventHandler prevHandler;
                EventHandler currHandler = _instrumentTimerTicks;
                do
                {
                    prevHandler = currHandler;
                    EventHandler newHandler = (EventHandler)Delegate.Combine(prevHandler, value);
                    // The loop compares references with casts to object because delegate equality
                    // compares invocation lists, not identity.
                    currHandler = System.Threading.Interlocked.CompareExchange(ref _instrumentTimerTicks, newHandler, prevHandler);
                }
                while ((object)currHandler != (object)prevHandler);
            }
            remove
            {
                EventHandler prevHandler;
                EventHandler currHandler = _instrumentTimerTicks;
                do
                {
                    prevHandler = currHandler;
                    EventHandler newHandler = (EventHandler)Delegate.Remove(prevHandler, value);
                    currHandler = System.Threading.Interlocked.CompareExchange(ref _instrumentTimerTicks, newHandler, prevHandler);
                }
                while ((object)currHandler != (object)prevHandler);
            }
        }

        /// <summary>When overridden in a derived class, returns a <see cref="SphericalAngles"/> of the
        /// unchanging values to be randomized for BRASATEC Auto.</summary>
        /// <value>The <see cref="SphericalAngles"/> of the unchanging values to be randomized for BRASATEC Auto.</value>
        public SphericalAngles IdleAngles
        {
            get { return _idleAngles; }
            protected set { _idleAngles = value; }
        }

        /// <summary><c>true</c> when the mock simulator is busy performing work; otherwise, <c>false</c>.</summary>
        public bool IsBusy
        {
            get { return _isBusy; }
            // The event is signalled before the flag is stored, so a waiter can wake while IsBusy
            // still reads true.
            set
            {
                // if the class is busy and ...
                if (value == false)
                {
                    // is not busy now, then inform it's threads by setting an event.
                    isBusyEnabledEvent.Set();
                }

                _isBusy = value;
            }
        }

        /// <summary>Event raised when the tilt changes on the mock tilt driver simulator.</summary>
        public event EventHandler<TiltChangedEventArgs> TiltChanged
        {
            // Same lock-free compare-and-swap pattern as InstrumentTimerTicks.
            add
            {
                EventHandler<TiltChangedEventArgs> prevHandler;
                EventHandler<TiltChangedEventArgs> currHandler = _tiltChanged;
                do
                {
                    prevHandler = currHandler;
                    EventHandler<TiltChangedEventArgs> newHandler = (EventHandler<TiltChangedEventArgs>)Delegate.Combine(prevHandler, value);
                    currHandler = System.Threading.Interlocked.CompareExchange(ref _tiltChanged, newHandler, prevHandler);
                }
                while ((object)currHandler != (object)prevHandler);
            }
            remove
            {
                EventHandler<TiltChangedEventArgs> prevHandler;
                EventHandler<TiltChangedEventArgs> currHandler = _tiltChanged;
                do
                {
                    prevHandler = currHandler;
                    EventHandler<TiltChangedEventArgs> newHandler = (EventHandler<TiltChangedEventArgs>)Delegate.Remove(prevHandler, value);
                    currHandler = System.Threading.Interlocked.CompareExchange(ref _tiltChanged, newHandler, prevHandler);
                }
                while ((object)currHandler != (object)prevHandler);
            }
        }

        /// <summary>When overridden in a derived class, returns a <see cref="Random"/> class object that can be
        /// used by the mock simulator classes for randomizing values.</summary>
        /// <value>A <see cref="Random"/> class object that can be used by the mock simulator
        /// classes for randomizing values.</value>
        protected Random Rnd
        {
            get { return rnd; }
        }

        /// <summary>Blocks thread(s) waiting on the <see cref="IsBusy"/>
        /// state of this instance to become <c>false</c>.</summary>
        public void WaitOnNoLongerBusy() 
        {
            // wait while a move is being made
            if (IsBusy)
            {
                // The event is reset here and set again when IsBusy is assigned false. If that
                // happens within 20 seconds, the wait returns; otherwise it throws.
                isBusyEnabledEvent.Reset(); // sets to non-signaled state.
                // wait 20 seconds or the time of the expected function.
                if (!isBusyEnabledEvent.WaitOne(20000))
                    throw new InvalidOperationException("Mock simulator base is still blocked waiting to be released.");
            }
        }

        /// <summary>
        /// Blocks the calling thread. TurnTo and the timer loop pace themselves with it.
        /// </summary>
        static public void WaitTimeOut(int milliseconds)
        {
            System.Threading.Thread.Sleep(milliseconds);
        }

        /// <summary>In a mock driver implementation, this pauses the instrument timer of the mock driver
        /// until <see cref="ResumeInstrumentTimer"/> is called.</summary>
        protected void SuspendInstrumentTimer()
        {
            pauseInstrumentTimer = true;
        }

        /// <summary>In a mock driver implementation, this allows the instrument timer of the mock driver
        /// to raise its ticks again.</summary>
        protected void ResumeInstrumentTimer()
        {
            pauseInstrumentTimer = false;
        }

        /// <summary>In a mock driver implementation, this function allows this mock simulator to move to the
        /// targeted angles.</summary>
        /// <param name="targetedAngles">The <see cref="SphericalAngles"/> this mock simulator will
        /// move its idle values to.</param>
        /// <param name="cancelHandle">A Func delegate that takes no parameters and returns a true to indicate that the move should be cancelled, otherwise false.</param>
        public void TurnTo(SphericalAngles targetedAngles, Func<bool> cancelHandle = null)
        {
            IsBusy = true;

            Func<double, double> normalizeAngle = angle =>
            {
                if (angle > Math.PI)
                    angle -= 2 * Math.PI;
                else if (angle < -Math.PI)
                    angle += 2 * Math.PI;
                return angle;
            };

            // The difference is wrapped into -PI..PI so the turn takes the shorter way round. Only
            // one 2*PI correction is applied, so a difference beyond three half-turns stays
            // outside that range.
            var deltaH = normalizeAngle(targetedAngles.HorizontalAngle - _idleAngles.HorizontalAngle);
            var deltaV = normalizeAngle(targetedAngles.VerticalAngle - _idleAngles.VerticalAngle);

            // in steps of about PI / 8 rotate this mock simulator's idle angles to the targetedAngles
            var count = (int)Math.Max(Math.Round(Math.Abs(deltaH) / Math.PI * 8, 0), Math.Round(Math.Abs(deltaV) / Math.PI * 8, 0));

            var canceled = false;
            var i = 0;
            while (i < count)
            {
                // Both axes advance together by an equal share, so they finish on the same step.
                _idleAngles = SphericalAngles.Add(_idleAngles, deltaH / count, deltaV / count);
                WaitTimeOut(200);

                // Cancellation is checked only after a step and its pause, so at least one step is
                // applied before a cancel can take effect. The angles stay wherever the last step
                // left them.
                if (cancelHandle != null && cancelHandle())
                {
                    canceled = true;
                    break;
                }

                i++;
            }

            // A zero-step turn still pauses once, so callers always see some delay.
            if (count == 0)
                WaitTimeOut(200);

            if (canceled)
            {
                // The busy flag is cleared before throwing, so waiters are released even when the
                // turn is cancelled.
                IsBusy = false; 
                throw new OperationCanceledException("Operation has been canceled.");
            }

            // The exact target replaces the accumulated steps, which removes rounding left from
            // repeated division.
            _idleAngles = targetedAngles;

            IsBusy = false;
        }

        /// <summary>Gets whether or not the instrument is on face 1 by testing if the magnitude of rotation is even
        /// like 0, 360, -360, etc are on face 1.</summary>
        /// <returns><c>true</c> if the instrument is on face 1; otherwise, <c>false</c>.</returns>
        public bool IsInstrumentOnFace1()
        {
            // The integer quotient counts whole half-turns of the vertical angle. For example, 90
            // degrees gives 0.5, which truncates to 0, so the instrument is on face 1. 270 degrees
            // gives 1.5, which truncates to 1, so it is on face 2. Truncation is toward zero, so
            // anything between -180 and 180 degrees counts as face 1.
            return (int)(_idleAngles.VerticalAngle / Math.PI) % 2 == 0;
        }

        /// <summary>In a mock driver implementation, this function sets the speed of the internal
        /// instrument timer. This is for time compression.</summary>
        /// <param name="ms">The number of milliseconds between timer instrumentUpdateInterval</param>
        public void SetInstrumentTimer(int ms)
        {
            instrumentUpdateInterval = ms;
        }

        /// <summary>In a mock driver implementation, this function starts the simulator in joystick mode, adjusting its
        /// dynamics based on the speed and turn parameters provided as part of the configuration to mock the rotating
        /// of the instrument based on joystick input.</summary>
        /// <param name="turn">The turning direction away from the instrument (i.e. your turning left,
        /// so, the instrument turns right, essentially an anti-mirroring occurs).</param>
        /// <param name="speed">The speed at which the turning occurs. So, turning ccw at 1 vs. turning ccw at 100
        /// turns at 1/100 vs. 100/100 respectively.</param>
        public virtual void StartJoystick(DirectionPreset turn, int speed)
        {
            // the timed data show that, as speed varies, the maximum speed this mock can achieve is 10 degrees per second.
            // this max speed is less than the FullScale speed of 16.6. I downgraded this to 1/3 of 16.6 to provide a bit
            // of distinction. 
            var maximumSpeed = 3d;
            var horizontalScale = 0; // 0, -1, 1
            var verticalScale = 0; // 0, -1, 1
            IsBusy = true;

            // 0 zones recovered from the instrument. 8 Hz data collected from known instrument angles.
            // {User Turns} {User Holds at Full Scale} {Face} {Speed of Turn in Degrees/Degrees Held} {Horizontal Angle of Stop} {Vertical Angle of Stop}
            // Right   400 Face 1 179.0
            // Right   400 Face 2 179.0
            // Right   100 Face 1 1.19 + 178.1 = 179.29
            // Right   100 Face 2 3.42 + 176.59 = 180.01
            // Left    400 Face 2 180.0
            // Left    400 Face 1 180.0
            // Left    100 Face 1 3.54 + 178.99 = 182.52 + (-360) = -177.48
            // Left    100 Face 2 4.46 + 178.75 = 183.21 + (-360) = -176.79
            // Right   75  Face 1 2.96 + 178.32 = 181.28
            // Right   75  Face 2 5.00 + 180 = 185 + (-360) = -175
            // Right   50  Face 1 179.28
            // Right   50  Face 2 179.40
            // Right   25  Face 1 179.99
            // Right   25  Face 2 180.00
            // ^^ stopping joystick always stopped at 180 angle value

            if (speed > 33 && speed < 66)
                maximumSpeed = 5;

            // full scale is 66% IRL
            if (speed >= 66)
                maximumSpeed = 10;

            // The value is converted from degrees per second to radians. Speeds up to 33 give 3
            // degrees, 34 to 65 give 5 degrees, and 66 and above give 10 degrees, which is about
            // 0.1745 radians.
            maximumSpeed = (maximumSpeed / 180) * Math.PI;

            // maximum speed will encode the #'s, horizontal/vertical scale will encode the direction.
            if (turn == DirectionPreset.Left)
            {
                // On face 2 the horizontal sign is inverted, so the same joystick direction turns
                // the same visible way.
                horizontalScale = IsInstrumentOnFace1() ? -1 : 1;
                verticalScale = 0;
            }
            else if (turn == DirectionPreset.Right)
            {
                horizontalScale = IsInstrumentOnFace1() ? 1 : -1;
                verticalScale = 0;
            }
            else if (turn == DirectionPreset.Up)
            {
                verticalScale = -1;
                horizontalScale = 0;
            }
            else if (turn == DirectionPreset.Down)
            {
                verticalScale = 1;
                horizontalScale = 0;
            }
            else if (turn == DirectionPreset.UpLeft)
            {
                verticalScale = -1;
                horizontalScale = IsInstrumentOnFace1() ? -1 : 1;
            }
            else if (turn == DirectionPreset.UpRight)
            {
                verticalScale = -1;
                horizontalScale = IsInstrumentOnFace1() ? 1 : -1;
            }
            else if (turn == DirectionPreset.DownLeft)
            {
                verticalScale = 1;
                horizontalScale = IsInstrumentOnFace1() ? -1 : 1;
            }
            else if (turn == DirectionPreset.DownRight)
            {
                verticalScale = 1;
                horizontalScale = IsInstrumentOnFace1() ? 1 : -1;
            }
            else
                throw new ArgumentException("Unknown joystick turn found.");

            StartJoystick(maximumSpeed*horizontalScale, maximumSpeed*verticalScale);

            // The busy flag is cleared as soon as the overload returns.
            IsBusy = false;
        }

        /// <summary>In a mock driver implementation, this sets horizontal error based on customer values. Positive V angle grows to downward.</summary>
        /// <param name="value">Horizontal Angle error in Radians.</param>
        public void SetHorizontalAngleAdjustment(double value)
        {
            _hAngleAdjustment = value;
        }

        /// <summary>In a mock driver implementation, this get the previously set value of horizontal angle error.</summary>
        /// 
        /// <returns>Horizontal Angle offset in radians</returns>
        public double GetHorizontalAngleAdjustment()
        {
            return _hAngleAdjustment;
        }

        /// <summary>
        /// In a mock driver implementation, this returns simulated noisy tilt angles.
        /// </summary>
        /// <returns>The Tilt angles.</returns>
        public LevelTilt GetTilt()
        {
            var hAngle = GetRandomizedIdleAngles().HorizontalAngle;
            var offsetY = GetTiltOffsetY();
            var offsetX = GetTiltOffsetX();

            // The fixed offsets are rotated by the current horizontal angle, so the reported tilt
            // changes as the instrument turns.
            var cos = Math.Cos(hAngle);
            var sin = Math.Sin(hAngle);

            var tiltX = offsetX * cos + offsetY * sin;
            var tiltY = -offsetX * sin + offsetY * cos;

            var state = TiltState.BothAxesInTolerance;
            // The tolerance is 0.15 degrees on either axis. Because each offset is at most 0.15
            // degrees, rotation can push a combined axis past it.
            if (Math.Abs(tiltX) > 0.15 / 180 * Math.PI || Math.Abs(tiltY) > 0.15 / 180 * Math.PI)
                state = TiltState.HorizontalAxisOutOfTolerance;

            // The arguments are passed as Y then X.
            return new LevelTilt(state, tiltY, tiltX);
        }

        /// <summary>
        /// Releases all resources used by the instance of MockSimulatorBase class.
        /// </summary>
        public virtual void Dispose()
        {
            // Clean up all the resources the class uses.
            Dispose(true);
            // Prevent the disposed class from virtually calling Finalize() which is
            // only used to release unmanaged resources
            GC.SuppressFinalize(this);
        }

        /// <summary>
        /// Returns the Idle Angles with Randomness of 0.0001.
        /// </summary>
        /// <returns>SphericalAngles.</returns>
        protected SphericalAngles GetRandomizedIdleAngles()
        {
            // The noise is ±0.00005 degrees per axis and is added to a copy, so IdleAngles itself
            // is unchanged.
            return new SphericalAngles(IdleAngles.HorizontalAngle + (Rnd.NextDouble() - 0.5) * 0.0001 / 180 * Math.PI,
                                        IdleAngles.VerticalAngle + (Rnd.NextDouble() - 0.5) * 0.0001 / 180 * Math.PI);
        }

        /// <summary>In a mock driver implementation, this simulates the distance to target measurements.
        /// This is a randomize distance that any mock simulator driver can use.</summary>
        protected double GetRandomizedDistance() { return _distance + ((Rnd.NextDouble() - 0.5) * (.001)); }

        #region IDisposable Members

        private void Dispose(bool disposing)
        {
            if (disposing)
            {
                // stop the mock timer if its still running
                if (!isDisposed)
                {
                    // wait for the mock instrument timer to stop run away threads before turning off the light
                    if (IsBusy)
                    {
                        // A busy instance blocks disposal for up to 20 seconds and then throws
                        // without stopping the timer thread.
                        if (!isBusyEnabledEvent.WaitOne(20000))
                            throw new InvalidOperationException("MockSimulatorBase is still blocked waiting to be released.");
                    }

                    // The event is reset before isDisposed is set. The timer thread sets it only
                    // after it sees isDisposed, so that signal cannot be cleared by this reset.
                    // The wait below can last up to one update interval.
                    instrumentTimerStoppedEvent.Reset();
                    isDisposed = true;

                    // wait for the timer to stop
                    instrumentTimerStoppedEvent.WaitOne();
                }
            }
        }
        #endregion

        private void RunInstrumentTimer()
        {
            // Runs on the timer thread. Handlers of both events are therefore invoked on this
            // thread, not on the caller's thread.
            while (!isDisposed)
            {
                // The interval is read again on every pass, so SetInstrumentTimer takes effect
                // after the current sleep.
                WaitTimeOut(instrumentUpdateInterval);

                // While paused, the loop keeps sleeping, but no ticks are raised and the angles
                // stay unchanged.
                if (!pauseInstrumentTimer)
                    OnInstrumentTimerTicks();
            }

            instrumentTimerStoppedEvent.Set();
        }

        /// <summary>
        /// This function is called by implementors to raise the InstrumentTimerTicks event.
        /// </summary>
        protected virtual void OnInstrumentTimerTicks()
        {
            // raise the event for the main application to receive
            EventHandler handle = _instrumentTimerTicks;
            // The handler is copied to a local first, so a concurrent unsubscribe cannot turn it
            // null between the check and the call.
            if (handle != null) { handle(this, EventArgs.Empty); }

            // Randomize the Idle Angles no more than 0.0001 Degrees.
            _idleAngles = SphericalAngles.Add(GetRandomizedIdleAngles(), _hAngleStep, _vAngleStep);


            // Raise Randomize the Tilt no more than 0.0001 Degrees
            EventHandler<TiltChangedEventArgs> tiltHandle = _tiltChanged;
            if (tiltHandle != null)
                tiltHandle(this, new TiltChangedEventArgs(GetTilt()));
        }

        private double GetTiltOffsetY()
        {
            // The noise is ±0.00005 degrees around the fixed per-instance offset.
            return _tiltOffsetY + ((Rnd.NextDouble() - 0.5) * 0.0001 / 180 * Math.PI);
            
        }

        private double GetTiltOffsetX()
        {
            return _tiltOffsetX + ((Rnd.NextDouble() - 0.5) * 0.0001 / 180 * Math.PI);
            
        }
    }
}
