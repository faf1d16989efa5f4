/*
 * Offers a set of frame types to the caller and builds frame objects of those types. Every frame
 * is built with the zenith-angle limits given at construction. A caller lists the types, picks one
 * and calls CreateFrame. The caller can then store the result in Frame, which CreateFrame does not
 * set. The object reports itself as the Frame capture parameter.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec.DriverCommon.Interfaces.Utilities.Frame;
using Brimeto.Brasatec.Interfaces.Utilities.Frame;
using Brimeto.Brasatec.Interfaces.Utilities.Types;
using Brimeto.Brasatec.Interfaces.Vision.CaptureParameter;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Vision
{
    public class CaptureParameterFrame : ICaptureParameterFrame
    {
        #region ICaptureParameterPanoramic

        #region IListFrames

        public CaptureParameterFrame(IEnumerable<FrameType> supportedFrameTypes, double min, double max)
        {
            // Only the sequence reference is kept, not a copy. Each list or create call enumerates
            // it again, so the caller's changes to the underlying collection show up later.
            _supportedFrameTypes = supportedFrameTypes;
            _minimumZenithAngle = min;
            _maximumZenithAngle = max;
        }

        public IEnumerable<FrameType> ListAllFrameTypes()
        {
            return _supportedFrameTypes;
        }

        public IFrame CreateFrame(FrameType frameType)
        {
            // LINQ Contains throws ArgumentNullException if the sequence given at construction was
            // null.
            var supported = ListAllFrameTypes().Contains(frameType);
            if (!supported)
                throw new ArgumentException("Unsupported frame type.");
            
            // Two failure paths differ here. A type missing from the supported list throws
            // ArgumentException above. A type that is listed but has no case below throws
            // ArgumentOutOfRangeException. Each case passes the same min and max zenith angles, in
            // that order.
            switch(frameType)
            {
                case FrameType.FrameRect:
                    return new FrameRectangular(_minimumZenithAngle, _maximumZenithAngle);
                    
                case FrameType.FrameRectComp:
                    return new FrameRectangularComplementary(_minimumZenithAngle, _maximumZenithAngle);

                case FrameType.FramePoly:
                    return new FramePolygonal(_minimumZenithAngle, _maximumZenithAngle);

                case FrameType.FrameFull:
                    return new FrameFull(_minimumZenithAngle, _maximumZenithAngle);

                case FrameType.FrameRing:
                    return new FrameRing(_minimumZenithAngle, _maximumZenithAngle);

                case FrameType.FrameDome:
                    return new FrameDome(_minimumZenithAngle, _maximumZenithAngle);


                case FrameType.FramePlanar:
                    return new FramePlanar(_minimumZenithAngle, _maximumZenithAngle);

                default:
                    throw new ArgumentOutOfRangeException("frameType", frameType, null);
            }
        }

        #endregion

        /// <summary>
        /// Any IFrame, or null, can be assigned. It is not checked against the supported types or
        /// the zenith limits, and CreateFrame does not update it.
        /// </summary>
        public IFrame Frame { get; set; }
        #endregion

        #region ICaptureParameter

        public CaptureParameterType Type
        {
            get { return CaptureParameterType.Frame; }
        }

        #endregion

        #region private members

        IEnumerable<FrameType> _supportedFrameTypes;
        double _minimumZenithAngle;
        double _maximumZenithAngle;

        #endregion
    }
}
