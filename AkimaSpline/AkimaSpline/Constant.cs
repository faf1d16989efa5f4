/*
 * Collects shared numeric constants: comparison tolerances, a NaN marker for invalid values,
 * fractions of pi, the size of a full and half circle in degrees and gon, and factors for
 * converting between radians, degrees and gon and between metric length units.
 */
using System;

namespace AkimaSpline
{
    public static class Constant
    {
        public const double PI = System.Math.PI;

        /// <summary>
        /// ToleranceAbsolut is the default for Utils.IsZero, so a bare IsZero() call treats only
        /// magnitudes up to 1E-30 as zero. ToleranceCoord is the default for Point2d.Equals2d and
        /// Utils.AcosGon.
        /// </summary>
        public const double ToleranceAbsolut = 1E-30;
        public const double ToleranceCoord = 1E-08;
        public const double ToleranceDist = 1E-05;

        /// <summary>
        /// InvalidValueDouble -> NAN
        /// </summary>
        public const double InvalidValue = Double.NaN;

        public const double Pi2 = PI*2;
        public const double PiHalf = PI/2;
        public const double PiQuarter = PI/4;
        public const double PiThird = PI/3;
        public const double PiSixthPart = PI/6;

        public const double MaxGon = 400;
        public const double MaxDegree = 360;

        public const double HalfDegree = 180;
        public const double HalfGon = 200;

        public const double QuarterGon = 100;

        /// <summary>
        /// A full circle is both 400 gon and 2π rad, so 1 rad is about 63.66 gon. SinGon and CosGon
        /// multiply by the inverse factor before calling Math.
        /// </summary>
        public const double ConversionFactorRadToGon = 400/Pi2;
        public const double ConversionFactorGonToRad = 1/ConversionFactorRadToGon;

        public const double ConversionFactorRadToDeg = 360/Pi2;
        public const double ConversionFactorDegToRad = 1/ConversionFactorRadToDeg;

        public const double ConversionFactorDegToGon = MaxGon/MaxDegree;
        public const double ConversionFactorGonToDeg = MaxDegree/MaxGon;

        public const double KmToM = 1000;
        public const double KmToDm = 10000;
        public const double KmToCm = 100000;
        public const double KmToMm = 1000000;

        public const double MmToKm = 0.000001;
        public const double CmToKm = 0.00001;
        public const double DmToKm = 0.0001;
        public const double MToKm = 0.001;
        public const double MToDm = 10;
        public const double MToCm = 100;
        public const double MToMm = 1000;
        public const double MmToM = 0.001;
        public const double CmToM = 0.01;
        public const double DmToM = 0.1;
        public const double DmToCm = 10;
        public const double DToMm = 100;

        public const double MmToDm = 0.01;
        public const double CmToDm = 0.1;
        public const double CmToMm = 10;
        public const double MmToCm = 0.1;
    }
}
