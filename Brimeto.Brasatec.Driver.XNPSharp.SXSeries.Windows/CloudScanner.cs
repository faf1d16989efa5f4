using Brimeto.Brasatec;
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.DriverCommon.Interfaces.Files;
using Brimeto.Brasatec.DriverCommon.Interfaces.Scanner;
using Brimeto.Brasatec.Interfaces.Scanner;
using Brimeto.Brasatec.Interfaces.Scanner.Points;
using Brimeto.Brasatec.Interfaces.Utilities.Frame;
using Brimeto.Brasatec.Interfaces.Utilities.Point;
using Brimeto.Brasatec.Interfaces.Utilities.Types;
using System;
using System.Collections.Generic;
using System.Linq;

namespace DeviceMessages
{
    /// <summary>
    /// Used to control an SX12 / SX10 laser scanning total station.
    /// </summary>
    internal partial class CloudScanner : BrasatecScannerBase
    {
        #region Fields
        /// <summary>
        /// Reference to the scanner.
        /// </summary>
        private readonly InstrumentSensor sensor;
        /// <summary>
        /// Handle to the RWCX cloud writing object.
        /// </summary>
        private object cloudWriter;
        /// <summary>
        /// Name of the RWCX cloud file written.
        /// </summary>
        private string cloudFileName;
        /// <summary>
        /// Full path of the RWCX cloud file written.
        /// </summary>
        private string cloudFileFullPath;
        /// <summary>
        /// Any exception generate by a scan event
        /// </summary>
        private BrasatecException scanException;
        /// <summary>
        /// Signaled when the scanner's scanningstate changes.
        /// </summary>
        private readonly System.Threading.AutoResetEvent scanStateChanged = new System.Threading.AutoResetEvent(false);
        #endregion

        #region Constructors
        /// <summary>
        /// Constructor
        /// </summary>
        public CloudScanner(InstrumentSensor sensor)
            : base(sensor)
        {
            // Store reference to sensor
            this.sensor = sensor;

            // Register for change notification of connection state change
            this.sensor.ConnectionStateChanged += this.OnConnectionStateChanged;
        }
        #endregion

        #region Properties
        /// <summary>
        /// Gets the scanner scan state
        /// </summary>
        public override ScanState ScanningState {
            // Every assignment signals scanStateChanged, even when the value is unchanged. An
            // AutoResetEvent holds only one pending signal, so several changes before a wait
            // collapse into one.
            get { return base.ScanningState; } protected set {
                base.ScanningState = value;
                // Signal every time a new state is set. This will also signal in the same state multiple times. Keep
                // in mind that when waiting for more than one state change, or for no specific state, it will first
                // capture all changes in this cache before actually waiting. It clear the cached signal when executed.
                // It will be fine for most cases however, since after scanning we only wait for one state change.
                scanStateChanged.Set();
            }
        }
        #endregion

        #region Connection state changed
        private void OnConnectionStateChanged(object sender, ConnectionStateChangedEventArgs e)
        {
            // If not connected, set ScanState to Idle.
            if (e.ConnectionState == ConnectionState.Disconnected)
            {
                // Going through the property also signals waiters. This lets anyone blocked on a
                // state change wake up when the connection drops.
                this.ScanningState = ScanState.Idle;
            }
        }
        #endregion

        #region SDK callbacks
        internal void HandleScanCompletion(BrasatecException exception, ScanCompletionStatus scanCompletionStatus)
        {
            // Overwritten on every completion, so a null exception clears an earlier one.
            this.scanException = exception;

            switch (scanCompletionStatus)
            {
                case ScanCompletionStatus.a:
                    this.ScanningState = ScanState.Idle;
                    break;
                case ScanCompletionStatus.b:
                    this.ScanningState = ScanState.Error;
                    break;
                case ScanCompletionStatus.c:
                    this.ScanningState = ScanState.Completing;
                    break;
                default:
                    break;
            }

            // Listeners get ScanComplete before the file is closed and the file event is raised.
            this.FireScanComplete();

            // Finish off by closing the cloud file.
            if (this.cloudWriter != null)
            {
                // Only a completion that leaves the state Idle closes the file. After Error or
                // Completing the writer stays open and keeps receiving points.
                if (this.ScanningState == ScanState.Idle)
                {
                    this.CloseScanFile();
                }
            }
        }

        /// <summary>
        /// Close the RWCX file
        /// </summary>
        private void CloseScanFile()
        {
            if (this.cloudWriter != null)
            {
                // Terminate RWCX file writing
                RWCXWrapper.RWCXCloudWriter writer = (RWCXWrapper.RWCXCloudWriter)this.cloudWriter;
                writer.Dispose();
                // Cleared after disposal so that any later close, write or completion sees no
                // writer and does nothing with it.
                this.cloudWriter = null;

                // Get created file info and store in list
                this.FireScanFileEvent(new Brimeto.Brasatec.DriverCommon.Interfaces.Files.FileInfo
                {
                    Created = DateTime.Now,
                    Name = this.cloudFileName,
                    Path = this.cloudFileFullPath,
                    Size = (uint)(this.LatestScanEstimate.PointsNumberScanned * 8) // almost correct size estimate is good enough
                });
            }
        }

        private void SetScanFile(string scanFilePath)
        {
            // A null or empty path means nothing is written to file. Any file still open from a
            // previous scan is closed and no new one is opened.
            if (string.IsNullOrEmpty(scanFilePath))
            {
                // Clear the cloud file name
                if (this.cloudWriter != null)
                {
                    this.CloseScanFile();
                }

                // Nothing more to do
                return;
            }

            // Open the new RWCX file for writing
            this.c(scanFilePath);
        }

        /// <summary>
        /// Callback invoked when scan data are available. This one will be pulled to the user, but
        /// we still need to write everything to our file also.
        /// </summary>
        /// <param name="pointSet">List of points</param>
        /// <param name="format">The format of the points, will be I3DPoint or I3DPointLuminance and one of
        /// the color representations.
        public override void FireScanDataEvent(IEnumerable<I3DPoint> pointSet, PointFormatType format)
        {
            // The points are materialised once so that listeners and the file writer both see the
            // same array without enumerating the source twice.
            I3DPoint[] points = pointSet as I3DPoint[];
            if (points == null)
            {
                points = pointSet.ToArray();
            }

            // Listeners are served before the file write, so they still get the points if writing
            // fails.
            base.FireScanDataEvent(points, format);

            if (this.cloudWriter != null)
            {
                this.WriteScanData(points);
            }
        }

        /// <summary>
        /// Writes to the opened file
        /// </summary>
        private void WriteScanData(IEnumerable<I3DPoint> pointSet)
        {
            Cartesian3DPoint cartesianPoint = null;
            RWCXWrapper.PointList pointList = new RWCXWrapper.PointList();

            // This is not easy - we can only pass primitive types to the RWCX writer. I.e. we have to unpack the RWCX field
            // in the RWPPointAndField struct into the Luminance field, or the individual RGB values!
            foreach (I3DPoint point in pointSet)
            {
                // Coordinates stay 0 when the point is not a Cartesian3DPoint. A point that is
                // neither a luminance nor an RGB type is never added to the list.
                float x = 0, y = 0, z = 0;

                // Check point type and save to storage type on this side.
                cartesianPoint = point as Cartesian3DPoint;
                if (cartesianPoint != null)
                {
                    // Each coordinate is cast to float and then scaled by 1000. For example, 1.234
                    // becomes 1234.
                    x = (float)cartesianPoint.X * 1000f;
                    y = (float)cartesianPoint.Y * 1000f;
                    z = (float)cartesianPoint.Z * 1000f;
                }

                Cartesian3DPointAndLuminance p3DPtAndLum = point as Cartesian3DPointAndLuminance;
                if(p3DPtAndLum != null)
                {
                    // Luminance points carry zero RGB values.
                    pointList.Add(x,y,z, 0, 0, 0, p3DPtAndLum.Luminance);
                    continue;
                }

                Cartesian3DPointLuminanceRgb p3DPtLumRBG = point as Cartesian3DPointLuminanceRgb;
                if (p3DPtLumRBG != null)
                {
                    // RGB points carry zero luminance.
                    pointList.Add(x, y, z, p3DPtLumRBG.Red, p3DPtLumRBG.Green, p3DPtLumRBG.Blue, 0);
                    continue;
                }
            }

            RWCXWrapper.RWCXCloudWriter writer = (RWCXWrapper.RWCXCloudWriter)this.cloudWriter;
            // All points of one callback go to the writer in a single call.
            writer.AddPointToCloud(pointList);
        }
        #endregion

        #region StartScanning, PauseScanning, ResumeScanning, CreateScanParameter
        /// <summary>
        /// Start Scan with parameters.
        /// </summary>
        /// <param name="scanParameter">Scanning parameter</param>
        private void StartScanning(IScanParameter scanParameter)
        {
            this.sensor.CheckConnected();

            if (scanParameter == null)
            {
                throw new ArgumentNullException("scanParameter");
            }

            if (!(scanParameter is ScanParameters))
            {
                throw new ArgumentException("Unsupported scan parameter.");
            }

            if (this.sensor.Instrument.IsTracking())
            {
                throw new NotSupportedModeException("Scanning cannot be started while tracking is active");
            }

            // Only an active Scanning state is rejected. Other states, such as Paused or Error,
            // let a new start proceed.
            if (this.ScanningState == ScanState.Scanning)
            {
                throw new SensorBusyException("Scanning already started!", null);
            }

            try
            {
                string cloudFilePath = string.Empty;
                // A file path is set only for external storage that exposes a folder. Every other
                // manager leaves the path empty, so no file is written.
                if (scanParameter.Manager.ScanManageType == ScanManageType.ToExternalStorage)
                {
                    IManagementExternalStorage managerDetails = scanParameter.Manager as IManagementExternalStorage;
                    if (managerDetails != null)
                    {
                        cloudFilePath = managerDetails.ScanFileFolder;
                    }
                }

                // Write to RWCX storage
                this.SetScanFile(cloudFilePath);

                // Starting is set before any instrument command. On any failure the catch block
                // resets the state to Idle. The finally block pairs every CommandBegin with
                // CommandEnd, including when an exception is thrown.
                this.ScanningState = ScanState.Starting;
                this.sensor.CommandBegin("Start scan");

                // Set the initial parameters: these cannot be changed after scanning has actually started.
                IFrame frame = scanParameter.Frame;

                // Recreate parameters as IFrameRectangular
                if (frame.FrameType == FrameType.Custom && frame is IFrameRectangular)
                {
                    IFrameRectangular frameRectangular = (IFrameRectangular)frame;
                    this.sensor.Instrument.ConfigureScan(
                        frameRectangular.UpperLeftCorner.HorizontalAngle, frameRectangular.UpperLeftCorner.VerticalAngle,
                        frameRectangular.LowerRightCorner.HorizontalAngle, frameRectangular.LowerRightCorner.VerticalAngle,
                        scanParameter.PointFormatType, scanParameter.Resolution);
                }
                // Recreate parameters as IFrameRing
                else if (frame.FrameType == FrameType.Ring && frame is IFrameRing)
                {
                    IFrameRing frameRing = (IFrameRing)frame;
                    // A ring always covers the full horizontal circle, 0 to 2π, between its two
                    // vertical angles.
                    this.sensor.Instrument.ConfigureScan(
                        0, frameRing.StartVerticalAngle,
                        2 * Math.PI, frameRing.StopVerticalAngle,
                        scanParameter.PointFormatType, scanParameter.Resolution);
                }
                // Recreate parameters as IFrameRectangular which wraps around zero
                else if (frame.FrameType == FrameType.Sector && frame is IFrameRectangular)
                {
                    IFrameRectangular frameRectangular = (IFrameRectangular)frame;
                    // The sector may wrap through zero, so the scan starts at the upper-left
                    // horizontal angle. When the lower-right angle is the smaller one, 2π is added
                    // so the end lies past the start. Example: upper-left 5.5 rad and lower-right
                    // 0.5 rad give a range of 5.5 to 6.78 rad.
                    this.sensor.Instrument.ConfigureScan(
                        frameRectangular.UpperLeftCorner.HorizontalAngle, frameRectangular.UpperLeftCorner.VerticalAngle,
                        frameRectangular.LowerRightCorner.HorizontalAngle < frameRectangular.UpperLeftCorner.HorizontalAngle ?
                        frameRectangular.LowerRightCorner.HorizontalAngle + 2 * Math.PI :
                        frameRectangular.LowerRightCorner.HorizontalAngle, frameRectangular.LowerRightCorner.VerticalAngle,
                        scanParameter.PointFormatType, scanParameter.Resolution);
                }
                // Recreate parameters as IFrame polygonal using the 'PointsInRegion' method.
                else if (frame.FrameType == FrameType.Polygon && frame is IFramePolygonal)
                {
                    IFramePolygonal frameRegion = (IFramePolygonal)frame;
                    this.sensor.Instrument.SetScanVertices(
                        frameRegion.VertexList,
                        scanParameter.PointFormatType, scanParameter.Resolution);
                }
                // Recreate parameters as IFrame planar using the 'PointsInRegion' method.
                else if (frame.FrameType == FrameType.Planar && frame is IFramePlanar)
                {
                    IFramePlanar framePlanar = (IFramePlanar)frame;
                    this.sensor.Instrument.SetPlanarScanVertices(
                        framePlanar.VertexList,
                        scanParameter.PointFormatType, scanParameter.Resolution);
                }
                // Recreate parameters as IFrame dome with hErr = 0 to 2π
                else if (frame.FrameType == FrameType.Dome && frame is IFrameDome)
                {
                    IFrameDome frameDome = (IFrameDome)frame;
                    // A dome spans the full circle horizontally and runs vertically from 0 up to
                    // its vertical angle.
                    this.sensor.Instrument.ConfigureScan(
                        0, 0,
                        2 * Math.PI, frameDome.VerticalAngle,
                        scanParameter.PointFormatType, scanParameter.Resolution);
                }
                // Recreate parameters as IFrame full with hErr = 0 to 2π
                else if (frame.FrameType == FrameType.Full && frame is IFrameFull)
                {
                    IFrameFull frameFull = (IFrameFull)frame;
                    this.sensor.Instrument.ConfigureScan(
                        0, 0,
                        2 * Math.PI, frameFull.VerticalLimitMax,
                        scanParameter.PointFormatType, scanParameter.Resolution);
                }
                else
                {
                    // This is reached by any frame type whose object does not implement the
                    // matching interface, and by any unlisted frame type.
                    throw new Exception("Invalid scan frame!");
                }
            }
            catch
            {
                this.ScanningState = ScanState.Idle;
                throw;
            }
            finally
            {
                this.sensor.CommandEnd();
            }

            // Scanning is set only after the configuration succeeded and the command has ended.
            this.ScanningState = ScanState.Scanning;
        }

        /// <summary>
        /// Set the current scanning state.
        /// </summary>
        /// <param name="state">The new state.</param>
        /// <remarks>
        /// In the current implementation, the scan state must be set to 'Resuming' before 'Resume' can be called. This
        /// is different from the TSP laser scanners where this must not be set.
        /// </remarks>
        internal void SetScanState(ScanState state)
        {
            // Setting the state here also signals scanStateChanged.
            this.ScanningState = state;
        }

        /// <summary>
        /// Resume scan
        /// </summary>
        private void ResumeScanning()
        {
            this.sensor.CheckConnected();

            // A second Resume while scanning is rejected rather than ignored.
            if (this.ScanningState == Brimeto.Brasatec.Interfaces.Scanner.ScanState.Scanning)
            {
                throw new SensorBusyException("Scan task already in progress.", null);
            }

            // The state must be Paused. With other states, don't do anything.
            if (this.ScanningState == ScanState.Paused)
            {
                // Any state other than Paused or Scanning makes this method a no-op.
                try
                {
                    // In TSP the scanning starts again immediately (0.5 seconds in the background) without
                    // setting the state. With SX this doesn't seem to be the case, so set the state.
                    this.ScanningState = ScanState.Resuming;

                    this.sensor.CommandBegin("Resume scan");
                    this.sensor.Instrument.QueryScanFileName();
                }
                catch
                {
                    // On failure the state goes back to Paused so the resume can be retried.
                    this.ScanningState = ScanState.Paused;
                    throw;
                }
                finally
                {
                    this.sensor.CommandEnd();
                }

                // Scanning is set only when the resume command completed without an exception.
                this.ScanningState = ScanState.Scanning;
            }
        }

        public override IScanParameter CreateScanParameter()
        {
            return new ScanParameters(this, this.sensor.Instrument.MeasuredValue1, this.sensor.Instrument.F1ScanLimit);
        }
        #endregion

        #region Method for calculating a scan estimate
        /// <summary>
        /// Calculates a scan estimate based on a scan configuration set on the object and a provided IFrame
        /// </summary>
        /// <returns>The number of points which will be measured for a complete scan.</returns>
        internal IScanEstimate EstimateScan(IFrame frame, IScanResolution resolution)
        {
            this.sensor.CheckConnected();

            // No estimate in state Scanning, Paused or in error state.
            if (this.LatestScanEstimate == null || this.ScanningState == Brimeto.Brasatec.Interfaces.Scanner.ScanState.Idle)
            {
                return this.sensor.Instrument.EstimateScan(frame, resolution);
            }
            else
            {
                return this.LatestScanEstimate;
            }
        }
        #endregion
    }
}
