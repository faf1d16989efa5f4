/*
 * Holds and validates the settings for a scan: resolution, frame, point format and storage
 * manager. Each setter checks the new value's type against the matching List method, and the
 * Create methods use the same lists as a guard before building default instances. The constructor
 * starts with a full-horizontal frame and an angular resolution. EstimateScan passes the current
 * frame and resolution to PointScanner, either directly or through the Begin/End asynchronous
 * pair.
 */
using System.Collections.Generic;
using System;
using System.Linq;
using Brimeto.Brasatec;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.Scanner;
using Brimeto.Brasatec.DriverCommon.Interfaces.Utilities;
using Brimeto.Brasatec.DriverCommon.Interfaces.Utilities.Frame;
using Brimeto.Brasatec.Driver.MockBase;
using Brimeto.Brasatec.Interfaces.Scanner;
using Brimeto.Brasatec.Interfaces.Scanner.Points;
using Brimeto.Brasatec.Interfaces.Utilities;
using Brimeto.Brasatec.Interfaces.Utilities.Frame;
using Brimeto.Brasatec.Interfaces.Utilities.Types;
using ResolutionAngular = Brimeto.Brasatec.DriverCommon.Interfaces.Scanner.ResolutionAngular;

namespace App.Scanning
{
    // class to handle scan paraeter 

    internal class ScanParameters : IScanParameter
    {
        #region private member variables

        private readonly MockSensorBase sensor;

        private IScanResolution resolution;

        private IFrame frame;

        /// <summary>
        /// The constructor never sets this field, so it holds PointFormatType's default until the
        /// setter runs, and that default is never checked against ListAllPointFormatTypes.
        /// </summary>
        private PointFormatType pointFormatType;

        /// <summary>
        /// Starts as external storage, the only manage type that ListSupportedScanManageTypes
        /// yields. The Manager setter stores any value, null included, without checking it.
        /// </summary>
        private IScanManagement manager = new ManagementExternalStorage();

        #endregion


        #region constructor
        public ScanParameters(MockSensorBase sensor)
        {
            this.sensor = sensor;
            // These fields are assigned directly, so the property setters' type checks do not run
            // on the starting values.
            this.frame = CreateScanFrame(FrameType.FullHorizontal);
            this.resolution = CreateScanResolution(ResolutionType.Angular);
        }
        #endregion


        #region member properties
        /// <summary>
        /// Get / Set parameter for IScanner.Scan()
        /// </summary>
        public IScanResolution Resolution
        {
            get { return resolution; }

            set
            {
                if (value == null)
                {
                    throw new ArgumentNullException("Resolution");
                }

                // The value's ResolutionType must appear in ListAllScanResolutionTypes, which
                // holds only Angular. For example, a SpatialScanResolution built elsewhere is
                // rejected here with ArgumentException.
                IEnumerable<ResolutionType> resToTypes = this.ListAllScanResolutionTypes();

                bool existsResolutionType = resToTypes.Contains(value.ResolutionType);
                if (!existsResolutionType)
                {
                    throw new ArgumentException("Given scan resolution is not recognized. Use create scan resolution to build an instance of this object properly.");
                }

                this.resolution = value;
            }
        }

        /// <summary>
        /// Get / Set parameter for IScanner.Scan()
        /// See also <seealso cref="ListAllFrameTypes"/>, <seealso cref="CreateScanFrame"/>
        /// </summary>
        public IFrame Frame
        {
            get { return frame; }

            set
            {
                if (value == null)
                {
                    throw new ArgumentNullException("Frame");
                }

                // Only FullHorizontal, Rectangular and PolygonalChain pass. The check reads the
                // value's own FrameType property, so a subclass that overrides it is judged by the
                // override.
                IEnumerable<FrameType> resToTypes = this.ListAllFrameTypes();

                bool existsFrameType = resToTypes.Contains(value.FrameType);
                if (!existsFrameType)
                {
                    throw new ArgumentException("Given scan frame is not recognized. Use Create scan frame to build an instance of this object properly.");
                }

                this.frame = value;
            }
        }

        /// <summary>
        /// Get / Set parameter for IScanner.Scan()
        /// see also <seealso cref="ListAllPointFormatTypes()"/>
        /// </summary>
        public PointFormatType PointFormatType
        {
            get { return this.pointFormatType; }
            set
            {
                bool exists = this.ListAllPointFormatTypes().Contains(value);

                if (!exists)
                {
                    throw new ArgumentException("Unknown point format type found");
                }

                this.pointFormatType = value;
            }
        }

        public IScanManagement Manager
        {
            get { return this.manager; }
            set { this.manager = value; }
        }
        #endregion


        #region IScanParameter Methods
        /// <summary>
        /// Both the Resolution setter and CreateScanResolution consult this list, so a type added
        /// here is accepted by both.
        /// </summary>
        public IEnumerable<ResolutionType> ListAllScanResolutionTypes()
        {
            ResolutionType[] types = new ResolutionType[1];
            types[0] = ResolutionType.Angular;
            return types;
        }

        public IScanManagement CreateScanManager(ScanManageType manageType)
        {
            return new ManagementExternalStorage();
        }

        public IEnumerable<ScanManageType> ListSupportedScanManageTypes()
        {
            yield return ScanManageType.ExternalStorage;
        }

        public IScanResolution CreateScanResolution(ResolutionType resolutionType)
        {
            // The guard runs before the switch, so any type missing from the list throws here. For
            // example, Spatial throws this ArgumentException instead of reaching its case.
            bool exists = this.ListAllScanResolutionTypes().Contains(resolutionType);
            if (!exists)
            {
                throw new ArgumentException("Unknown resolution type found.");
            }

            switch (resolutionType)
            {
                case ResolutionType.Angular:
                    return new AngularScanResolution();
                case ResolutionType.Spatial:
                    return new SpatialScanResolution();
                case ResolutionType.TimeBased:
                    // The time limit runs from one second up to TimeSpan.MaxValue and starts at 30
                    // seconds.
                    return new TimeBasedScanResolution(new TimeSpan(0,0,1), TimeSpan.MaxValue, new TimeSpan(0,0,30));

                default:
                    throw new ArgumentException("Invalid Resolution Type.", "Scan resolution type");
            }
        }

        /// <summary>
        /// Both the Frame setter and CreateScanFrame check requests against this list.
        /// </summary>
        public IEnumerable<FrameType> ListAllFrameTypes()
        {
            return new[]
            {
                FrameType.FullHorizontal,
                FrameType.Rectangular,
                FrameType.PolygonalChain
            };
        }

        public IFrame CreateScanFrame(FrameType scanFrameType)
        {
            bool exists = this.ListAllFrameTypes().Contains(scanFrameType);
            if (!exists)
            {
                throw new ArgumentException("Frame type not supported.");
            }

            // FullHorizontal and Rectangular both give a rectangle with the same corners. They
            // differ only in class, and TypedRectangularScanFrame reports FrameType Rectangular.
            switch (scanFrameType)
            {
                case FrameType.FullHorizontal:
                    return new RectangularScanFrame();

                case FrameType.Rectangular:
                    return new TypedRectangularScanFrame();

                case FrameType.PolygonalChain:
                    return new PolygonalScanFrame();

                default:
                    throw new ArgumentOutOfRangeException("Scan frame type.");
            }
        }

        /// <summary>
        /// The PointFormatType setter accepts only these two values.
        /// </summary>
        public IEnumerable<PointFormatType> ListAllPointFormatTypes()
        {
            return new[]
            {
                PointFormatType.ThreeDAndIntensity, PointFormatType.ThreeD
            };
        }

        /// <summary>
        /// Runs EstimateScan through AsyncHelper. Pass the returned IAsyncResult to EndEstimateScan
        /// to get the estimate.
        /// </summary>
        public IAsyncResult BeginEstimateScan(AsyncCallback callback, object state)
        {
            return AsyncHelper.BeginMethod<IScanEstimate>(this.EstimateScan, callback, state);
        }

        public IScanEstimate EndEstimateScan(IAsyncResult asyncResult)
        {
            return AsyncHelper.EndMethod<IScanEstimate>(asyncResult);
        }

        public IScanEstimate EstimateScan()
        {
            // Reads the current Frame and Resolution at call time, so set both before estimating.
            return PointScanner.EstimateScan(this.Frame, this.Resolution);
        }

        public bool SaveParameter()
        {
            return false;
        }
        #endregion

        internal class RectangularScanFrame : FrameRectangular
        {
            public RectangularScanFrame()
                : base(0.0, System.Math.PI)
            {
                // The corners run from (0, 0) to 30 degrees on both angles, converted to radians:
                // 30·π/180 ≈ 0.5236.
                this.SetOppositeCorners(new HaVaAngles(0, 0), new HaVaAngles(30 * System.Math.PI / 180, 30 * System.Math.PI / 180));
            }
        }

        internal class TypedRectangularScanFrame : FrameRectangular
        {
            /// <summary>
            /// Mimics two point rectangular scan.
            /// </summary>
            public TypedRectangularScanFrame()
                : base(0.0, System.Math.PI)
            {
                // The corners match RectangularScanFrame, so only the reported FrameType tells the
                // two classes apart.
                this.SetOppositeCorners(new HaVaAngles(0, 0), new HaVaAngles(30 * System.Math.PI / 180, 30 * System.Math.PI / 180));
            }

            public override FrameType FrameType
            {
                get
                {
                    // This override makes the Frame setter and ListAllFrameTypes checks see
                    // Rectangular for this class.
                    return FrameType.Rectangular;
                }
            }
        }

        internal class PolygonalScanFrame : FramePolygonal
        {
            /// <summary>
            /// Unlike the rectangular frames, no corners or points are set after the base call.
            /// </summary>
            public PolygonalScanFrame()
                : base(0.0, System.Math.PI)
            {
            }
        }

        internal class AngularScanResolution : ResolutionAngular
        {
            public AngularScanResolution():
                base(new SphericalAngles(0.0001, 0.0001), new SphericalAngles(0.025, 0.025))
            {
                // The starting interval of 0.001 rad on each axis lies between the two angle pairs
                // passed to the base, 0.0001 and 0.025.
                this.IntervalInRadian = new SphericalAngles(0.001, 0.001);
            }
        }

        internal class SpatialScanResolution : ResolutionSpatial
        {
            public SpatialScanResolution() :
                base(0.001, Double.MaxValue)
            {
                // The starting interval of 1.0 m lies between the 0.001 and Double.MaxValue passed
                // to the base.
                this.IntervalInMeter = 1.0;
            }
        }

        internal class TimeBasedScanResolution : ResolutionTimeBased
        {
            public TimeBasedScanResolution(TimeSpan timeLimitMin, TimeSpan timeLimitMax, TimeSpan defaultValue) : base(timeLimitMin, timeLimitMax)
            {
                // TimeLimit starts at the caller's default, which is 30 seconds when the object
                // comes from CreateScanResolution.
                TimeLimit = defaultValue;
            }
        }
    }
}
