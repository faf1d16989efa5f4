/*
 * Provides double helpers used by Point2d: zero and equality tests within a tolerance, planar
 * distances, the 2x2 determinant behind the cross product, and sine, cosine and inverse functions
 * in gon or radians. Distance2dSquared and the sine and cosine helpers throw
 * InvalidOperationException on NaN input.
 */
using System;

namespace AkimaSpline
{
    public static class Utils
    {
        /// <summary>
        ///     berechnet ob ein Wert zwischen -Tolerance und +Toleranz liegt, also Nullwert
        /// </summary>
        /// <param name="thisValue">zu prüfender Wert</param>
        /// <returns>0-Wert</returns>
        public static bool IsZero(this double thisValue)
        {
            return IsZero(thisValue, Constant.ToleranceAbsolut);
        }

        public static bool IsZero(this double thisValue, double tolerance)
        {
            // The bound is inclusive, so a value exactly at the tolerance counts as zero. NaN
            // fails the comparison and returns false.
            if (Math.Abs(thisValue) <= tolerance)
            {
                return true;
            }

            return (false);
        }

        public static bool IsZeroWithOutValidity(this double thisValue, double tolerance)
        {
            // Gives the same result as IsZero for numbers, but NaN fails the > test and so counts
            // as zero here.
            if (Math.Abs(thisValue) > tolerance)
            {
                return false;
            }
            return true;
        }


        public static bool AreEqual(this double thisValue, double value2, double tolerance)
        {
            return (IsZero(thisValue - value2, tolerance));
        }

        // ReSharper disable once UnusedMember.Global
        public static bool AreEqualAssumingNanEquality( this double thisValue, double value2, double tolerance)
        {
            // object.Equals treats NaN as equal to NaN, which the tolerance test never does; all
            // other pairs fall through to AreEqual.
            return Equals(thisValue, value2) || thisValue.AreEqual(value2, tolerance);
        }

        public static double Distance2d(
            double east1,
            double north1,
            double east2,
            double north2
        )
        {
            return (Math.Sqrt(Distance2dSquared(east1, north1, east2, north2)));
        }

        public static double Distance2dSquared(
            double east1,
            double north1,
            double east2,
            double north2
        )
        {
            // Any NaN coordinate throws instead of spreading NaN into the result, and Distance2d
            // inherits this check.
            if (Double.IsNaN(east1)
                || Double.IsNaN(north1)
                || Double.IsNaN(east2)
                || Double.IsNaN(north2))
            {
                throw (new InvalidOperationException());
            }

            return (Math.Pow(east1 - east2, 2) + Math.Pow(north1 - north2, 2));
        }

        public static double AcosGon(this double val)
        {
            return (AcosGon(val, Constant.ToleranceCoord));
        }

        public static double AcosGon(this double val, double tolerance)
        {
            // Rounding overshoot within the tolerance is clamped, for example 1.000000005 with
            // tolerance 1E-08 becomes 1, so Math.Acos does not return NaN; a larger overshoot
            // still yields NaN.
            if (val > 1 && (1 - val).IsZero(tolerance))
            {
                val = 1;
            }
            if (val < -1 && (-1 - val).IsZero(tolerance))
            {
                val = -1;
            }
            // The result runs from 0 to 200 gon; for example, an input of 0 gives π/2 rad, which
            // is 100 gon.
            return (Math.Acos(val)*Constant.ConversionFactorRadToGon);
        }

        public static double CosGon(this double valGon)
        {
            if (Double.IsNaN(valGon))
            {
                throw (new InvalidOperationException());
            }

            return (Math.Cos(valGon*Constant.ConversionFactorGonToRad));
        }

        public static double AsinGon(this double val, double tolerance)
        {
            if (val > 1 && (1 - val).IsZero(tolerance))
            {
                val = 1;
            }
            if (val < -1 && (-1 - val).IsZero(tolerance))
            {
                val = -1;
            }
            // Uses the same clamping as AcosGon, but the result lies between -100 and 100 gon.
            return (Math.Asin(val)*Constant.ConversionFactorRadToGon);
        }

        public static double SinGon(this double valGon)
        {
            if (Double.IsNaN(valGon))
            {
                throw (new InvalidOperationException());
            }

            return (Math.Sin(valGon*Constant.ConversionFactorGonToRad));
        }


        public static double CosRad(this double valRad)
        {
            if (Double.IsNaN(valRad))
            {
                throw (new InvalidOperationException());
            }

            return (Math.Cos(valRad));
        }

        public static double SinRad(this double valRad)
        {
            if (Double.IsNaN(valRad))
            {
                throw (new InvalidOperationException());
            }

            return (Math.Sin(valRad));
        }


        public static double DetOf2x2Matrix(double lo, double ro, double lu, double ru)
        {
            // This is the determinant of the matrix with rows (lo, ro) and (lu, ru); Point2d
            // passes its two vectors as the columns.
            return (lo*ru - lu*ro);
        }
    }
}
