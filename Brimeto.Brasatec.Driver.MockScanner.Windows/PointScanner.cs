/*
 * Simulates a point scanner by turning a scan parameter into a grid of horizontal and vertical
 * angle steps, then walking that grid on a background task. The task makes synthetic points on a
 * sphere and sends them in packets, each with a progress estimate. The public Start, Stop, Suspend
 * and Resume calls check the connection and ScanningState, then either launch that task or set
 * request flags that the task polls after every point. Suspending blocks the caller on
 * _threadEvent until the task confirms. The task also moves _minHorizontalAngle forward, so a
 * later resume starts from where the walk stopped.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Linq;
using System.Threading;
using System.Threading.Tasks;
using Brimeto.Brasatec;
using Brimeto.Brasatec.DriverCommon.Interfaces.Scanner;
using Brimeto.Brasatec.Interfaces.Scanner;
using Brimeto.Brasatec.Interfaces.Scanner.Points;
using Brimeto.Brasatec.Interfaces.Utilities;
using Brimeto.Brasatec.Interfaces.Utilities.Frame;
using Brimeto.Brasatec.Interfaces.Utilities.Point;
using Brimeto.Brasatec.Interfaces.Utilities.Time;
using Brimeto.Brasatec.Interfaces.Utilities.Types;

namespace App.Scanning
{
    /// <summary>
    /// Mock scanner built on BrasatecScannerBase, whose ScanningState property holds the state that
    /// every public call checks and changes.
    /// </summary>
    internal class PointScanner : BrasatecScannerBase
    {
        #region Private Constant Fields

        /// <summary>
        /// Number of points in a full packet. When the array fills, it is sent and a fresh one is
        /// allocated.
        /// </summary>
        private const int MaxPointsPerPacket = 10000;
        /// <summary>
        /// Rate used to turn point counts into durations, so 80,000 points give an estimate of 2
        /// seconds.
        /// </summary>
        private const double TargetPointsPerSecond = 40000;
        /// <summary>
        /// Full turn, used both as the largest span allowed and as the shift that unwraps a Long
        /// frame.
        /// </summary>
        private const double TwoPi = Math.PI * 2;
        /// <summary>
        /// Radius that EstimateScan uses to convert spatial intervals into angles. Real scans use
        /// _objectDistance, which is randomized to between 150 and 160.
        /// </summary>
        private const double StartObjectDistance = 150.0;

        #endregion

        #region Private Fields

        /// <summary>
        /// Connection state of this sensor is checked before every public scan command.
        /// </summary>
        private readonly MockSensor _sensor;
        /// <summary>
        /// Set by the scanning task when it honours a suspend request. RequestSuspend waits on it
        /// for up to 10 seconds.
        /// </summary>
        private readonly AutoResetEvent _threadEvent = new AutoResetEvent(false);
        private readonly Stopwatch _timer;
        /// <summary>
        /// Grid bounds and steps are filled in by UpdateParameter and walked by InitPointPerPacket.
        /// For a Long frame the maximum horizontal angle has 2π added to it.
        /// </summary>
        private double _maxHorizontalAngle;
        private double _minVerticalAngle;
        private double _minHorizontalAngle;
        private double _maxVerticalAngle;
        private double _incH;
        private double _incV;
        /// <summary>
        /// Radius of the simulated object. It sets the distance of every point and converts spatial
        /// resolution into angle steps.
        /// </summary>
        private double _objectDistance = StartObjectDistance;
        /// <summary>
        /// Running count of points across suspend and resume. Only a new scan resets it, and it
        /// drives the progress fraction.
        /// </summary>
        private int _pointDonePreviously;
        private PointFormatType _pointFormatType;
        private FrameType _scanFrameType;
        private int _totalExpectedPoints;
        /// <summary>
        /// Set from the caller's thread and read by the scanning task after every point. Both flags
        /// are cleared when the task begins.
        /// </summary>
        private bool _suspendRequested;
        private bool _stopRequested;
        /// <summary>
        /// Stopwatch time taken at the last packet. The stopwatch is started and stopped but never
        /// reset here, so it keeps adding up across runs.
        /// </summary>
        private TimeSpan _estimateRemainingTimeCpuPredict = TimeSpan.Zero;
        /// <summary>
        /// Expected duration of the whole scan, from the expected point count at
        /// TargetPointsPerSecond.
        /// </summary>
        private TimeSpan _estimateTaskTime = TimeSpan.Zero;

        #endregion

        #region Public Constructors

        public PointScanner(MockSensor sensor)
            : base(sensor)
        {
            _sensor = sensor;
            _timer = new Stopwatch();
        }

        #endregion

        #region Public Methods and Operators

        /// <summary>
        /// Only a ScanParameters instance is accepted. A Suspended scan is not resumed here: the
        /// new parameter replaces it and the point count restarts from zero.
        /// </summary>
        public override void StartScan(IScanParameter scanParameter)
        {
            if (scanParameter == null)
            {
                throw new ArgumentNullException("scanParameter");
            }

            var mockScanParameter = scanParameter as ScanParameters;

            if (mockScanParameter == null)
            {
                throw new ArgumentException("Unsupported scan parameter found.");
            }

            if (!_sensor.IsSensorConnected)
            {
                throw new NotConnectedException();
            }

            // Throws while a start, suspend, resume or cancel transition is still in progress.
            ValidState();
            switch (ScanningState)
            {
                case ScanState.Idle:
                case ScanState.Suspended:
                    StartNewScan(scanParameter);
                    break;
                case ScanState.Scanning:
                    throw new SensorBusyException("Scan task already in progress.");
            }
        }

        /// <summary>
        /// In Scanning state this only sets a flag, and the task finishes the scan on its own. In
        /// Suspended state no task is running, so the scan completes at once. Idle is a no-op.
        /// </summary>
        public override void StopScan()
        {
            if (!_sensor.IsSensorConnected)
            {
                throw new NotConnectedException();
            }

            ValidState();

            switch (ScanningState)
            {
                case ScanState.Scanning:
                    RequestStop();
                    break;
                case ScanState.Suspended:
                    StopSuspendedScan();
                    break;
            }
        }

        /// <summary>
        /// Acts only while Scanning, and it blocks until the task has stopped at a point boundary.
        /// </summary>
        public override void SuspendScan()
        {
            if (!_sensor.IsSensorConnected)
            {
                throw new NotConnectedException();
            }

            ValidState();

            switch (ScanningState)
            {
                case ScanState.Scanning:
                    RequestSuspend();
                    break;
            }
        }

        public override void ResumeScan()
        {
            if (!_sensor.IsSensorConnected)
            {
                throw new NotConnectedException();
            }

            ValidState();

            switch (ScanningState)
            {
                case ScanState.Idle:
                    throw new NotSupportedModeException("No scan running");
                case ScanState.Scanning:
                    throw new SensorBusyException("Scan task already in progress.");
                case ScanState.Suspended:
                    // Continues with the stored bounds, increments and point count. The parameters
                    // are not read again.
                    ResumingScan();
                    break;
            }
        }

        public override IScanParameter CreateScanParameter()
        {
            return new ScanParameters(_sensor);
        }

        /// <summary>
        /// Static estimate that needs no running scan. For example, an angular interval of 0.01
        /// over spans of 1.0 by 0.5 gives 100 × 50 = 5,000 points, which is 0.125 s plus 0.2 s.
        /// </summary>
        public static IScanEstimate EstimateScan(IFrame frame, IScanResolution resolution)
        {
            if (frame == null)
            {
                throw new ArgumentNullException("frame");
            }

            if (resolution == null)
            {
                throw new ArgumentNullException("resolution");
            }

            IFrameRectangular frameRectangular = null;

            // Only frames that expose IFrameBounds give a bounding frame. Any other frame ends in
            // the invalid-frame exception.
            if (frame is IFrameBounds)
            {
                frameRectangular = (frame as IFrameBounds).BoundingFrame;
            }

            if (frameRectangular == null)
            {
                throw new BrasatecException("Invalid scan frame.");
            }

            int totalPoints = 1;
            TimeSpan totalTime;

            if (resolution is ResolutionAngular)
            {
                var angular = (resolution as ResolutionAngular).IntervalInRadian;
                // Each axis count is truncated separately before the two are multiplied, matching
                // _totalExpectedPoints in UpdateParameter.
                totalPoints = (int)(((IFrameBounds)frameRectangular).HorizontalSpan / angular.HorizontalAngle)
                              * (int)(((IFrameBounds)frameRectangular).VerticalSpan / angular.VerticalAngle);
                totalTime = TimeSpan.FromSeconds(totalPoints / TargetPointsPerSecond);
            }
            else if (resolution is ResolutionSpatial)
            {
                // The interval in metres becomes an angle at the starting object distance, as the
                // scan turns it into its step.
                var linear = (resolution as ResolutionSpatial).IntervalInMeter / StartObjectDistance;

                // The product here is truncated only once, after both divisions.
                totalPoints = (int)(((IFrameBounds)frameRectangular).HorizontalSpan / linear
                                    * ((IFrameBounds)frameRectangular).VerticalSpan / linear);
                totalTime = TimeSpan.FromSeconds(totalPoints / TargetPointsPerSecond);
            }
            else if (resolution is ResolutionTimeBased)
            {
                var timeLimit = (resolution as ResolutionTimeBased).TimeLimit;
                // Adds a random factor in [1.0, 1.5) to the limit. A 10 s limit becomes 10 to 15
                // s, which is 400,000 to 600,000 points.
                totalTime = TimeSpan.FromSeconds((1.0 + new Random().NextDouble() / 2.0) * timeLimit.TotalSeconds);
                totalPoints = (int)(totalTime.TotalSeconds * TargetPointsPerSecond);
            }
            else
            {
                throw new BrasatecException("Invalid scan resolution.");
            }

            totalTime = totalTime.Add(TimeSpan.FromMilliseconds(200)); // Time for start / stop scan.

            return new ScanEstimate(totalTime, totalPoints);
        }

        #endregion

        #region Methods

        /// <summary>
        /// Guards against overlapping commands by rejecting any call made while a transitional
        /// state is current.
        /// </summary>
        private void ValidState()
        {
            switch (ScanningState)
            {
                case ScanState.Starting:
                case ScanState.Suspending:
                case ScanState.Resuming:
                case ScanState.Cancelling:
                    throw new SensorBusyException(string.Format("Task {0} already performing", ScanningState));
            }
        }

        /// <summary>
        /// Parameters are validated and stored before the state changes, so a bad parameter throws
        /// and leaves ScanningState untouched.
        /// </summary>
        private void StartNewScan(IScanParameter scanParameter)
        {
            UpdateParameter(scanParameter);
            ScanningState = ScanState.Starting;
            // The task switches the state to Scanning when it runs. Until then, Starting makes
            // ValidState reject other commands.
            Task.Run(() => InitPointPerPacket(true));
        }

        private void ResumingScan()
        {
            ScanningState = ScanState.Resuming;
            Task.Run(() => InitPointPerPacket(false));
        }

        /// <summary>
        /// Rejects a second request, sets the flag for the task, then blocks until the task signals
        /// that it has suspended.
        /// </summary>
        private void RequestSuspend()
        {
            if (_stopRequested)
            {
                throw new SensorBusyException("Stop already required.");
            }

            if (_suspendRequested)
            {
                throw new SensorBusyException("Suspended already required.");
            }

            _suspendRequested = true;

            // Reset before waiting so that a signal left over from an earlier suspend cannot
            // release this wait straight away.
            _threadEvent.Reset();
            if (!_threadEvent.WaitOne(10000))
            {
                throw new BrasatecException("Failed to suspend the scan.");
            }
        }

        /// <summary>
        /// Sets Cancelling first, then raises the flag. The task sends the pending packet and fires
        /// the completion itself.
        /// </summary>
        private void RequestStop()
        {
            if (_stopRequested)
            {
                throw new SensorBusyException("Stop already required.");
            }

            if (_suspendRequested)
            {
                throw new SensorBusyException("Suspended already required.");
            }

            ScanningState = ScanState.Cancelling;

            _stopRequested = true;
        }

        /// <summary>
        /// A suspended scan has no running task, so the grid is cleared and completion is fired
        /// directly on the caller's thread.
        /// </summary>
        private void StopSuspendedScan()
        {
            ScanningState = ScanState.Cancelling;
            ResetParameters();
            base.FireScanComplete();
        }

        /// <summary>
        /// Clears the grid and the estimates. It leaves _pointDonePreviously, the request flags and
        /// _objectDistance as they are.
        /// </summary>
        private void ResetParameters()
        {
            _minHorizontalAngle = 0;
            _incH = 0;
            _maxHorizontalAngle = 0;
            _minVerticalAngle = 0;
            _incV = 0;
            _maxVerticalAngle = 0;
            _pointFormatType = PointFormatType.Default;
            _scanFrameType = default(FrameType);
            _totalExpectedPoints = 0;
            _estimateTaskTime = TimeSpan.Zero;
        }

        /// <summary>
        /// Derives the grid bounds, the angle steps, the expected point count and the expected
        /// duration from the frame and the resolution.
        /// </summary>
        private void UpdateParameter(IScanParameter scanParameter)
        {
            var bound = scanParameter.Frame as IFrameBounds;

            var range = bound != null ? bound.BoundingFrame : null;

            if (range == null)
            {
                throw new ArgumentOutOfRangeException("scanParameter", "Invalid scan frame.");
            }

            // Using Min and Max makes the result independent of which corner holds the larger
            // angle.
            _minHorizontalAngle = Math.Min(range.UpperLeftCorner.HorizontalAngle, range.LowerRightCorner.HorizontalAngle);
            _maxVerticalAngle = Math.Max(range.UpperLeftCorner.VerticalAngle, range.LowerRightCorner.VerticalAngle);

            _maxHorizontalAngle = Math.Max(range.UpperLeftCorner.HorizontalAngle, range.LowerRightCorner.HorizontalAngle);
            _minVerticalAngle = Math.Min(range.UpperLeftCorner.VerticalAngle, range.LowerRightCorner.VerticalAngle);

            if (_maxHorizontalAngle - _minHorizontalAngle > TwoPi)
            {
                throw new ArgumentOutOfRangeException("scanParameter", "Horizontal span bigger than pi.");
            }

            _scanFrameType = range.FrameType;
            // A Long frame runs the other way round the circle. With corners at 0.5 and 1.0, the
            // walk goes from 1.0 to 0.5 + 2π, which is about 6.78, a span of about 5.78.
            if (_scanFrameType == FrameType.Long)
            {
                var tempDouble = _minHorizontalAngle;
                _minHorizontalAngle = _maxHorizontalAngle;
                _maxHorizontalAngle = tempDouble + TwoPi;
            }

            _incH = 0;
            _incV = 0;

            if (scanParameter.Resolution is ResolutionAngular)
            {
                _incH = (scanParameter.Resolution as ResolutionAngular).IntervalInRadian.HorizontalAngle;
                _incV = (scanParameter.Resolution as ResolutionAngular).IntervalInRadian.VerticalAngle;
            }
            else if (scanParameter.Resolution is ResolutionSpatial)
            {
                // Uses the current _objectDistance. Before the first scan this is 150, but
                // afterwards it is the random distance from the previous scan, because
                // RandomObjectDistance runs later, in the task.
                _incH = (scanParameter.Resolution as ResolutionSpatial).IntervalInMeter / _objectDistance;
                _incV = (scanParameter.Resolution as ResolutionSpatial).IntervalInMeter / _objectDistance;
            }
            else if (scanParameter.Resolution is ResolutionTimeBased)
            {
                var timeLimit = (scanParameter.Resolution as ResolutionTimeBased).TimeLimit;
                // A 5 s limit gives a target of 200,000 points.
                var target = timeLimit.TotalSeconds * TargetPointsPerSecond;
                if (Math.Abs(target - 0) < 0.00001)
                {
                    throw new ArgumentOutOfRangeException("scanParameter", "Invalid time based resolution.");
                }
                // A square step whose grid gives about the target count. Spans of 1.0 × 0.5 with
                // 200,000 points give √(0.5 / 200,000) ≈ 0.00158.
                _incH = _incV =
                        Math.Sqrt((((IFrameBounds)range).HorizontalSpan * ((IFrameBounds)range).VerticalSpan) / target);
            }
            else
            {
                throw new ArgumentOutOfRangeException("scanParameter", "Invalid resolution");
            }

            // Steps of zero would make the grid loops never advance and the point-count divisions
            // blow up.
            if (Math.Abs(_incH - 0) < 0.000001 || Math.Abs(_incV - 0) < 0.000001)
            {
                throw new ArgumentOutOfRangeException("scanParameter", "Invalid resolution.");
            }
            _pointFormatType = scanParameter.PointFormatType;

            _totalExpectedPoints = (int)((_maxHorizontalAngle - _minHorizontalAngle) / _incH) * (int)((_maxVerticalAngle - _minVerticalAngle) / _incV);
            _estimateTaskTime = TimeSpan.FromSeconds(_totalExpectedPoints / TargetPointsPerSecond);
        }

        /// <summary>
        /// Runs on a thread-pool task for both new and resumed scans, sending packets until the
        /// grid ends or a flag is seen.
        /// </summary>
        private void InitPointPerPacket(bool newScan)
        {
            ScanningState = ScanState.Scanning;
            _stopRequested = false;
            _suspendRequested = false;

            // Only a new scan resets the count and picks a new radius. A resume keeps both, so
            // progress continues.
            if (newScan)
            {
                _pointDonePreviously = 0;
                RandomObjectDistance();
            }

            _timer.Start();

            // The element type follows the format, so the luminance format gets arrays that carry
            // intensity.
            var points = _pointFormatType == PointFormatType.Default
                             ? new Cartesian3DPoint[MaxPointsPerPacket]
                             : new Cartesian3DPointAndLuminance[MaxPointsPerPacket];

            var pointDone = 0;

            // The outer loop walks horizontal angles from _minHorizontalAngle up to _maxHorizontalAngle and the inner loop walks
            // vertical angles from _minVerticalAngle up to _maxVerticalAngle. Each step is one increment, and the last whole
            // increment ends at or before the upper bound.
            for (var i = _minHorizontalAngle; i <= _maxHorizontalAngle - _incH; i += _incH)
            {
                for (var j = _minVerticalAngle; j <= _maxVerticalAngle - _incV; j += _incV)
                {
                    // Synthetic intensity from the angle product. With i = 0.5 and j = 1.0, 500 %
                    // 255 gives 245.
                    var intensity = (byte)(i * j * 1000 % 255);
                    // Spherical to Cartesian: j is the angle from the z axis and i the angle from
                    // the y axis in the x–y plane.
                    var d = _objectDistance * Math.Sin(j);
                    var point = new Cartesian3DPoint(d * Math.Sin(i), d * Math.Cos(i), _objectDistance * Math.Cos(j));
                    points[pointDone] = _pointFormatType == PointFormatType.Default
                                            ? point
                                            : new Cartesian3DPointAndLuminance(point, intensity);

                    pointDone++;
                    _pointDonePreviously++;

                    // The flags are read once so that the flush test and the stop and suspend
                    // branches below all act on the same values.
                    var stopRequested = _stopRequested;
                    var suspendRequested = _suspendRequested;

                    // A packet is sent when the array is full or when a request is pending. A
                    // partial array is trimmed first, so the receiver sees only filled entries.
                    if (pointDone == MaxPointsPerPacket || stopRequested || suspendRequested)
                    {
                        _estimateRemainingTimeCpuPredict = _timer.Elapsed;

                        if (pointDone < MaxPointsPerPacket)
                        {
                            Array.Resize(ref points, pointDone);
                        }

                        FirePointCloudEvent(points);

                        pointDone = 0;

                        points = _pointFormatType == PointFormatType.Default
                                     ? new Cartesian3DPoint[MaxPointsPerPacket]
                                     : new Cartesian3DPointAndLuminance[MaxPointsPerPacket];

                        // A 300 ms pause after each packet paces the output.
                        Task.Delay(TimeSpan.FromMilliseconds(300)).Wait();
                    }

                    // The state stays Cancelling, as RequestStop set it.
                    if (stopRequested)
                    {
                        _timer.Stop();
                        FireScanComplete();
                        return;
                    }

                    if (suspendRequested)
                    {
                        // Resuming continues from this horizontal angle, so the vertical column
                        // that was cut short is scanned again from _minVerticalAngle on resume.
                        // _pointDonePreviously keeps counting, so the progress fraction can go
                        // past 1, and it is then clamped.
                        _minHorizontalAngle = i;

                        // Stops the clock before signalling, so the elapsed time is final when
                        // RequestSuspend returns.
                        _timer.Stop();

                        // Releases the caller blocked in RequestSuspend.
                        _threadEvent.Set();

                        ScanningState = ScanState.Suspending;

                        FireScanComplete();

                        return;
                    }
                }
            }

            // After the last grid point, the loop pauses and then checks the flags again, since a
            // request may have arrived after the final in-loop check.
            Task.Delay(TimeSpan.FromMilliseconds(250)).Wait();
            // Points gathered since the last packet are not sent on this path or on the suspend
            // path below.
            if (_stopRequested)
            {
                _timer.Stop();
                ScanningState = ScanState.Cancelling;
                FireScanComplete();
                return;
            }

            if (_suspendRequested)
            {
                _timer.Stop();
                _threadEvent.Set();
                ScanningState = ScanState.Suspending;
                FireScanComplete();
                return;
            }

            _timer.Stop();

            _estimateRemainingTimeCpuPredict = _timer.Elapsed;

            // Sends the final partial packet, if the grid did not end exactly on a packet
            // boundary.
            if (pointDone > 0)
            {
                if (pointDone < MaxPointsPerPacket)
                {
                    Array.Resize(ref points, pointDone);
                }
                FirePointCloudEvent(points);
            }

            FireScanComplete();
        }

        /// <summary>
        /// Progress is the running count over the expected total, capped at 1. For example, 12,000
        /// points done of 10,000 expected reports 1.
        /// </summary>
        private void FirePointCloudEvent(IEnumerable<I3DPoint> pointsArray)
        {
            var fraction = (double)_pointDonePreviously / _totalExpectedPoints;
            if (fraction > 1)
            {
                fraction = 1;
            }

            // The time estimate pairs the elapsed time, the expected total minus the elapsed time,
            // and the expected total, with done, left and total point counts.
            var remainingSeconds =
                new ScanEstimate(
                    new TimeEstimate(_estimateRemainingTimeCpuPredict, _estimateTaskTime.Subtract(_estimateRemainingTimeCpuPredict), _estimateTaskTime),
                    _pointDonePreviously, _totalExpectedPoints - _pointDonePreviously, _totalExpectedPoints);

            // Reuses the array when it already is one, and copies only other sequences.
            var points = pointsArray as I3DPoint[] ?? pointsArray.ToArray();

            FireScanDataEvent(points, _pointFormatType);
            FireScanStatusUpdateEvent(remainingSeconds, fraction);
        }

        private void RandomObjectDistance()
        {
            // Picks a radius in [150, 160) for each new scan.
            _objectDistance = 150.0 + new Random().NextDouble() * 10;
        }

        #endregion
    }
}
