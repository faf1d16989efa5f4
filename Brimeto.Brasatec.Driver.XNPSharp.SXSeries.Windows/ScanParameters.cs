using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.Scanner;
using Brimeto.Brasatec.DriverCommon.Interfaces.Utilities.Frame;
using Brimeto.Brasatec.Interfaces.Scanner;
using Brimeto.Brasatec.Interfaces.Scanner.Points;
using Brimeto.Brasatec.Interfaces.Utilities.Frame;
using Brimeto.Brasatec.Interfaces.Utilities.Types;

namespace DeviceMessages
{
    internal partial class ScanParameters : IScanParameter
    {
        #region Members

        PointFormatType _pointFormatType = PointFormatType.PointCartesian;
        private readonly CloudScanner _sensor;
        IScanResolution _scanResolution;
        IFrame _scanFrame;

        private readonly double _verticalAngleLimitMin;
        private readonly double _verticalAngleLimitMax;

        IScanManagement _scanManager;

        #endregion

        /// <summary>
        /// The vertical limits are kept so that every frame created later is given the same range;
        /// defaults are a custom-preset resolution, a rectangular frame and external storage.
        /// </summary>
        public ScanParameters(CloudScanner brasatecScanner, double verticalScanLimitMin, double verticalScanLimitMax)
        {
            _sensor = brasatecScanner;
            _verticalAngleLimitMin = verticalScanLimitMin;
            _verticalAngleLimitMax = verticalScanLimitMax;
            _scanResolution = CreateScanResolution(ResolutionType.ResolutionCustomPresetType);
            _scanFrame = CreateScanFrame(FrameType.Rectangular);
            _scanManager = CreateScanManager(ScanManageType.ExternalStorage);
        }

        public IScanManagement Manager
        {
            get { return _scanManager; }
            // Only a manager whose type is listed as supported is accepted; null throws.
            set
            {
                if (value == null)
                {
                    throw new ArgumentNullException("value", "Manager");
                }
                if (!ListSupportedScanManageTypes().Contains(value.ScanManageType))
                {
                    throw new ArgumentException("Given scan manager is not recognized. Use CreateScanManager to build an instance of this object properly.");
                }
                _scanManager = value;
            }
        }

        /// <summary>
        ///     Returns the names of all scan resolution types supported by the sensor.
        /// </summary>
        /// <returns>
        ///     A non null, possibly empty collection of scan resolution type names.
        /// </returns>
        public IEnumerable<ResolutionType> ListAllScanResolutionTypes()
        {
            yield return ResolutionType.ResolutionCustomPresetType;
            yield return ResolutionType.ResolutionSmartPreset;
        }

        /// <summary>
        ///     Returns an instance of a scan management type.
        /// </summary>
        /// <param name="manageType">
        ///     The scan management type to create.
        /// </param>
        public IScanManagement CreateScanManager(ScanManageType manageType)
        {
            // External storage is the only management type; any other throws
            // NotSupportedException.
            if (manageType != ScanManageType.ExternalStorage)
            {
                throw new NotSupportedException();
            }

            return new ManagementExternalStorage();
        }

        /// <summary>
        ///     Returns a reference to all scan managements supported by the sensor.
        /// </summary>
        /// <returns>
        ///     Returns a list of all scan management supported by the sensor.
        /// </returns>
        public IEnumerable<ScanManageType> ListSupportedScanManageTypes()
        {
            yield return ScanManageType.ExternalStorage;
        }

        /// <summary>
        /// Each preset gives two equal angle pairs, and each step halves the spacing of the one
        /// before: 0.001, 0.0005, 0.00025, 0.000125. Going from Small to SuperHigh divides the
        /// spacing by 8 on each axis.
        /// </summary>
        private SphericalAngles[] _getResolutionCustom(PresetType presetType)
        {
            switch (presetType)
            {
                case PresetType.SmallPreset:
                    return new[] { new SphericalAngles(0.001, 0.001), new SphericalAngles(0.001, 0.001) };

                case PresetType.MediumPreset:
                    return new[] { new SphericalAngles(0.0005, 0.0005), new SphericalAngles(0.0005, 0.0005) };

                case PresetType.HighPreset:
                    return new[] { new SphericalAngles(0.00025, 0.00025), new SphericalAngles(0.00025, 0.00025) };

                case PresetType.SuperHighPreset:
                    return new[] {new SphericalAngles(0.000125, 0.000125), new SphericalAngles(0.000125, 0.000125) };

                default:
                    throw new NotSupportedException("PresetType is not supported");
            }
        }

        /// <summary>
        /// Property to get or set the current scan resolution object.
        /// </summary>
        public IScanResolution Resolution
        {
            get
            {
                return _scanResolution;
            }
            // A resolution is accepted only if its type is one of the two listed types; null
            // throws.
            set
            {
                if (value == null)
                {
                    throw new ArgumentNullException("value");
                }
                if (!ListAllScanResolutionTypes().Contains(value.ResolutionType))
                {
                    throw new ArgumentException("Given scan resolution is not recognized. Use CreateScanResolution to build an instance of this object properly.");
                }
                _scanResolution = value;
            }
        }

        /// <summary>
        /// Property to get or set the current scan frame object.
        /// </summary>
        public IFrame Frame
        {
            get { return _scanFrame; }
            // A frame is accepted only if its type appears in ListAllFrameTypes; null throws.
            set
            {
                if (value == null)
                {
                    throw new ArgumentNullException("value", "Frame value");
                }
                if (!ListAllFrameTypes().Contains(value.FrameType))
                {
                    throw new ArgumentException("Given scan frame is not recognized. Use CreateScanFrame to build an instance of this object properly.");
                }
                _scanFrame = value;
            }
        }

        /// <summary>
        /// Method to create a scan frame based on the passed scan frame type enumerator.
        /// </summary>
        /// <param name="scanFrameType">Type of scan frame to create</param>
        /// <returns>A scan frame object created based on the give scan frame type enumerator.</returns>
        public IFrame CreateScanFrame(FrameType scanFrameType)
        {
            // This check runs before the switch, so unlisted types throw ArgumentException; the
            // default case is reached only by a listed type that has no case here.
            if (!ListAllFrameTypes().Contains(scanFrameType))
            {
                throw new ArgumentException("Frame type not supported.");
            }

            switch (scanFrameType)
            {
                case FrameType.Rectangular:
                    return new FrameRectangular(_verticalAngleLimitMin, _verticalAngleLimitMax);

                case FrameType.RectangularComplementary:
                    return new FrameRectangularComplementary(_verticalAngleLimitMin, _verticalAngleLimitMax);

                case FrameType.Polygonal:
                    return new FramePolygonal(_verticalAngleLimitMin, _verticalAngleLimitMax);

                case FrameType.HalfSphere:
                    // The half-sphere frame has its vertical angle set to PI/2, a quarter turn,
                    // after construction; the other frames keep what their constructors set.
                    return new FrameDome(_verticalAngleLimitMin, _verticalAngleLimitMax) { VerticalAngle = Math.PI/2 };

                case FrameType.Spherical:
                    return new FrameFull(_verticalAngleLimitMin, _verticalAngleLimitMax);

                case FrameType.Ring:
                    return new FrameRing(_verticalAngleLimitMin, _verticalAngleLimitMax);

                case FrameType.Planar:
                    return new FramePlanar(_verticalAngleLimitMin, _verticalAngleLimitMax);

                default:
                    throw new ArgumentOutOfRangeException("scanFrameType");
            }
        }

        /// <summary>
        /// Method to query all the point format types that are currently supported.
        /// </summary>
        /// <returns>A list of all supported point format types.</returns>
        public IEnumerable<PointFormatType> ListAllPointFormatTypes()
        {
            yield return PointFormatType.PointCartesian;
        }

        /// <summary>
        /// Property to get or set the current scan point type object.
        /// </summary>
        public PointFormatType PointFormatType
        {
            get { return _pointFormatType; }
            set {
                // Only the Cartesian format is listed, so any other value throws and the field
                // stays Cartesian.
                if (!ListAllPointFormatTypes().Contains(value))
                {
                    throw new ArgumentException("Unknown point format type found.");
                }
                _pointFormatType = value;
            }
        }

        /// <summary>
        /// Runs EstimateScan through AsyncHelper; the result is read back with EndEstimateScan.
        /// </summary>
        public IAsyncResult BeginEstimateScan(AsyncCallback callback, object state)
        {
            return AsyncHelper.BeginMethod(() => EstimateScan(), callback, state);
        }

        public IScanEstimate EndEstimateScan(IAsyncResult asyncResult)
        {
            return AsyncHelper.EndMethod<IScanEstimate>(asyncResult);
        }

        public IScanEstimate EstimateScan()
        {
            // Uses the current Frame and Resolution values at the moment of the call.
            return _sensor.EstimateScan(Frame, Resolution);
        }

        /// <summary>
        /// Always returns false; nothing is stored.
        /// </summary>
        public bool SaveParameter()
        {
            return false;
        }
    }
}
