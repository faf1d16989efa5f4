/*
 * Plain data holder for a datum grid-residuals record. It holds header indicators, the grid origin
 * and spacing, mean offsets, per-point latitude, longitude and altitude offsets, interpolation and
 * quality indicators, and a date number. It does no validation or computation, so nothing ties the
 * three offset sequences to the same length or to the grid.
 */
using System.Collections.Generic;
using Brimeto.Brasatec.Interfaces.Gnss.Rtk;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Rtk
{
    public class DatumRtcmGridResiduals : IDatumRtcmGridResiduals
    {
        public int MessageNumber { get; set; }
        public int SystemIDNumber { get; set; }
        public int HorizontalShiftIndicator { get; set; }
        public int VerticalShiftIndicator { get; set; }

        public double GridAreaLatOrigin { get; set; }
        public double GridAreaLongOrigin { get; set; }

        public double GridAreaLatSpacing { get; set; }
        public double GridAreaLongSpacing { get; set; }

        public double MeanLatOffset { get; set; }
        public double MeanLongOffset { get; set; }
        public double MeanAltOffset { get; set; }

        /// <summary>
        /// These sequences are null until assigned, since no constructor sets them.
        /// </summary>
        public IEnumerable<double> LatOffsets { get; set; }
        public IEnumerable<double> LongOffsets { get; set; }
        public IEnumerable<double> AltOffsets { get; set; }

        public int HorizontalInterpolationMethod { get; set; }
        public int VerticalInterpolationMethod { get; set; }
        public int HorizontalGridQualityIndicator { get; set; }
        public int VerticalGridQualityIndicator { get; set; }

        public int ModifiedJulianDate { get; set; }
    }
}
