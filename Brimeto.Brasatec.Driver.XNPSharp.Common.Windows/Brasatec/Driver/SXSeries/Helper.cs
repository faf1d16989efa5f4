/*
 * Static angle, time and scale helpers for the SX-series driver. Both prism reductions take an EDM
 * distance and a vertical circle reading by reference. Each folds readings above PI onto the first
 * face, applies coefficient models to that angle, and writes corrected values back on the original
 * face. Each then passes the circle through NormalizeRadianAngle; PointAngleVector serves only the
 * S-Series reduction.
 */
using System;

namespace Brimeto.Brasatec.Driver.SXSeries
{
    static internal partial class Helper
    {
        const double TWO_PI = 2.0 * Math.PI;

        public static double CorrectedRadianAngle(double angle)
        {
            // The % operator keeps the sign of the dividend, so negative input leaves a negative
            // remainder; adding TWO_PI maps it into [0, 2PI), e.g. -1.0 becomes about 5.283.
            double raw = angle % TWO_PI;
            if (raw < 0.0)
            {
                raw = raw + TWO_PI;
            }
            return raw; 
        }

        public static Boolean SyncTimeToUtcDateTime(Brimeto.Core.CommonTypes.TSyncTime syncTime, TimeSpan offset, out DateTime dateTime)
        {
            // Low is cast to uint so sign extension cannot overwrite the high word. Ticks out of
            // range, or an offset that pushes past DateTime limits, end in false with MinValue.
            try { dateTime = DateTime.FromFileTimeUtc(((long)(uint)syncTime.High << 32) | (uint)syncTime.Low) - offset; }
            catch (ArgumentOutOfRangeException) { dateTime = DateTime.MinValue; return false; }
            return true;
        }

        /// <summary>
        /// Method to convert a PPM value to Scale value
        /// </summary>
        public static double PPM2Scale(double ppm)
        {
            // Example: 50 ppm gives 1.00005 and -20 ppm gives 0.99998.
            return ((ppm / 1E6) + 1);
        }


        /// <summary>
        /// Returns the angle Atan2(x, y) normalised to the range [0, 2PI),
        /// or 0 when both components are zero.
        /// </summary>
        private static double PointAngleVector(double x, double y)
        {
            double c;
            if (!(y != 0.0 || x != 0.0))
                return 0.0;

            // x fills the first slot of Math.Atan2, so the angle runs from the y axis toward x;
            // 4*Asin(1) equals 2PI and lifts negative results into range.
            c = Math.Atan2(x, y);
            if (c >= 0.0)
                return c; 
            else
                return 4.0 * Math.Asin(1.0) + c;
        }



        /// <summary>
        /// Applies the S-Series 360 prism correction to the EDM distance and vertical circle
        /// </summary>
        public static void reduce_PrismTOTAL_SSeries360Prism(ref double dEDMDistance, ref double dVertCircle)
        {
            double dx;
            double dy;
            double newangle;

            // Nothing changes unless the distance is positive and the vertical circle is above
            // zero.
            if (dEDMDistance > 0)
            {
                double dElevationRangeMax = dVertCircle;
                double dElevationRangeMin = 0.0;

                if (dElevationRangeMax > dElevationRangeMin)
                {
                    double dElevationMax = dVertCircle;
                    double dElevationMin = Math.PI;
                    double ang;

                    // Readings beyond PI are mirrored as 2PI minus the reading, so the models see
                    // the first-face angle; e.g. 4.0 becomes about 2.283.
                    if (dElevationMax > dElevationMin)
                        ang = TWO_PI - dVertCircle;
                    else
                        ang = dVertCircle;

                    double opp = dEDMDistance * Math.Sin(ang);
                    double adj = dEDMDistance * Math.Cos(ang);

                    double dEDMOffsetModel = -0.00544364081387558 * ang * ang + 0.0171017019896531 * ang - 0.013424821050095;
                    double dVertAngOffsetModel = -0.0182449143622567 * ang + 0.0286590444629203;

                    dx = opp - dEDMOffsetModel;
                    dy = adj - dVertAngOffsetModel;

                    // With the swapped arguments this is Atan2(dy, dx), and PI/2 minus it gives an
                    // angle of the same kind as ang. A zero result leaves the circle unchanged,
                    // but the distance is still rebuilt from dx and dy.
                    newangle = PointAngleVector(dy, dx);

                    if (newangle != 0.0)
                    {
                        ang = (Math.PI / 2.0) - newangle;

                        if (dVertCircle > Math.PI)
                            dVertCircle = (TWO_PI - ang);
                        else
                            dVertCircle = ang;

                        NormalizeRadianAngle(ref dVertCircle);
                    }

                    dEDMDistance = Math.Sqrt((dx * dx) + (dy * dy));
                }
            }
        }


        /// <summary>
        /// 360 Prism value reductions
        /// </summary>
        public static void reduce_PrismTOTAL_BrimetoMultiTrackTarget(ref double dEDMDistance, ref double dVertCircle, Boolean bMeasureActive)
        {
            if (dEDMDistance > 0)
            {
                double dElevationRangeMax = dVertCircle;
                double dElevationRangeMin = 0.0;

                if (dElevationRangeMax > dElevationRangeMin)
                {
                    double dElevationMax = dVertCircle;
                    double dElevationMin = Math.PI;
                    double linearCoeff;
                    double quadraticCoeff;
                    double constantCoeff;
                    double targetOffset;

                    // An active measurement selects the first coefficient set; otherwise the
                    // second applies.
                    switch (bMeasureActive ? 0 : 1)
                    {
                        case 0:
                            linearCoeff = 0.0379298060376605;
                            quadraticCoeff = -0.0120774850901667;
                            constantCoeff = 0.029799;
                            targetOffset = 0.015;
                            break;

                        default:
                            linearCoeff = 0.0486568492020542;
                            quadraticCoeff = -0.0154818768605492;
                            constantCoeff = 0.038228;
                            targetOffset = 0.022;
                            break;
                    }

                    var vcorr = (dElevationMax > dElevationMin) ? TWO_PI - dVertCircle : dVertCircle;

                    // The added term is targetOffset times the cosine over the distance, so it
                    // shrinks as range grows; the positive-distance check keeps the division
                    // defined.
                    vcorr = vcorr + ((targetOffset * Math.Cos(vcorr)) / dEDMDistance);

                    var dEdmOffset = (quadraticCoeff * vcorr * vcorr) + (linearCoeff * vcorr) - constantCoeff;

                    dEDMDistance = dEDMDistance + dEdmOffset;

                    // Restores the original face: a reading above PI comes back as 2PI minus the
                    // corrected angle.
                    if (dVertCircle > Math.PI)
                        dVertCircle = TWO_PI - vcorr;
                    else
                        dVertCircle = vcorr;

                    NormalizeRadianAngle(ref dVertCircle);
                }
            }
        }
    };
}
