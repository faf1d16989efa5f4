namespace Alrinor.Sdk.Common.Internal.Extensions
{
    using System;
    using System.Globalization;

    /// <summary>
    /// Imperial lengths in fractions of an inch (denominator 4, 8, 16 or 32), as the devices show
    /// them: feet and inches as 5' 3 1/2", inches as 12 1/4 in.
    /// </summary>
    internal static class FeetAndInchesFractionExtensions
    {
        /// <summary>
        /// Inches rounded to the nearest 1/denominator.
        /// </summary>
        internal static double ToInchesFractions(double inches, double denominator)
        {
            return Math.Round(inches * denominator, MidpointRounding.AwayFromZero) / denominator;
        }

        /// <summary>
        /// Feet rounded so that the inches are a whole multiple of 1/denominator inch.
        /// </summary>
        internal static double ToFeetAndInchesFractions(double feet, double denominator)
        {
            return ToInchesFractions(feet * 12.0, denominator) / 12.0;
        }

        internal static string ToFeetAndInchesFractionsString(double feet, double denominator)
        {
            var sign = feet < 0 ? "-" : string.Empty;
            var steps = (long)Math.Round(Math.Abs(feet) * 12.0 * denominator, MidpointRounding.AwayFromZero);
            var stepsPerFoot = (long)(12 * denominator);
            var wholeFeet = steps / stepsPerFoot;
            var inchSteps = steps % stepsPerFoot;
            return $"{sign}{wholeFeet}' {InchesText(inchSteps, (long)denominator)}\"";
        }

        internal static string ToInchesFractionsString(double inches, string unit, double denominator)
        {
            var sign = inches < 0 ? "-" : string.Empty;
            var steps = (long)Math.Round(Math.Abs(inches) * denominator, MidpointRounding.AwayFromZero);
            return $"{sign}{InchesText(steps, (long)denominator)} {unit}";
        }

        /// <summary>
        /// Whole inches and the reduced fraction, e.g. 3 1/2.
        /// </summary>
        private static string InchesText(long steps, long denominator)
        {
            var whole = steps / denominator;
            var numerator = steps % denominator;
            if (numerator == 0)
            {
                return whole.ToString(CultureInfo.InvariantCulture);
            }
            var divisor = Gcd(numerator, denominator);
            return $"{whole} {numerator / divisor}/{denominator / divisor}";
        }

        private static long Gcd(long a, long b)
        {
            return b == 0 ? a : Gcd(b, a % b);
        }
    }
}
