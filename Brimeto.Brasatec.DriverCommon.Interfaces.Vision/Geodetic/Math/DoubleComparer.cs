using System;

namespace Brimeto.Geodetic.Math
{
    /// <summary>
    /// Floating point comparer.
    /// </summary>
    public class DoubleComparer
    {
        /// <summary>
        /// Checks whether either number is a special number (NaN or infinity) and, if so, decides the equality.
        /// </summary>
        /// <param name="lhs">The first number to compare.</param>
        /// <param name="rhs">The second number to compare.</param>
        /// <param name="specialNumbersAreEqual">The result when both numbers are the same special number.</param>
        /// <param name="equals">The equality result when a special number was involved.</param>
        /// <returns>None if neither number is special, otherwise Special.</returns>
        private static SpecialEquals IsSpecialEqual(double lhs, double rhs, bool specialNumbersAreEqual, out bool equals)
        {
            // NaN and both infinities count as special; finite values of any size, including zero
            // and subnormals, do not.
            bool lhsSpecial = Double.IsNaN(lhs) || Double.IsNegativeInfinity(lhs) || Double.IsPositiveInfinity(lhs);
            bool rhsSpecial = Double.IsNaN(rhs) || Double.IsNegativeInfinity(rhs) || Double.IsPositiveInfinity(rhs);

            // None tells the caller to go on with the numeric comparison, so the value left in
            // equals is meaningless in that case.
            if (!lhsSpecial && !rhsSpecial)
            {
                equals = false;
                return SpecialEquals.None;
            }

            // A special number never equals a finite one, whatever specialNumbersAreEqual says.
            if (lhsSpecial != rhsSpecial)
            {
                equals = false;
                return SpecialEquals.Special;
            }

            // Both are special but of different kinds, e.g. NaN and +infinity, or -infinity and
            // +infinity, so they stay unequal.
            equals = false;
            if (Double.IsNaN(lhs) && Double.IsNaN(rhs))
            {
                equals = specialNumbersAreEqual;
            }
            if (Double.IsNegativeInfinity(lhs) && Double.IsNegativeInfinity(rhs))
            {
                equals = specialNumbersAreEqual;
            }
            if (Double.IsPositiveInfinity(lhs) && Double.IsPositiveInfinity(rhs))
            {
                equals = specialNumbersAreEqual;
            }
            return SpecialEquals.Special;
        }

        /// <summary>
        /// Compares two numbers, handling special numbers and comparing the difference of the numbers with a value of precision.
        /// </summary>
        /// <param name="lhs">The first number to compare.</param>
        /// <param name="rhs">The second number to compare.</param>
        /// <param name="prc">The value of precision</param>
        /// <returns>True if lhs is equal to rhs.</returns>
        public static bool Equals(double lhs, double rhs, double prc)
        {
            // Negative values of precision are not valid.
            if (prc < 0.0)
            {
                throw new System.ArgumentException();
            }

            bool result;
            // Passing true makes NaN equal NaN and each infinity equal itself, unlike the ==
            // operator, where NaN never equals NaN.
            if (IsSpecialEqual(lhs, rhs, true, out result) != SpecialEquals.None)
            {
                return result;
            }

            // The bound is inclusive, so a precision of zero still accepts exactly equal values.
            return System.Math.Abs(lhs - rhs) <= prc;
        }

        /// <summary>
        /// Splits the number exponentially.
        /// </summary>
        /// <param name="_val">The value to be splitted.</param>
        /// <param name="mantissa">The mantissa.</param>
        /// <param name="exponent">The exponent.</param>
        public static void MantissaExponent(double _val, out double mantissa, out int exponent)
        {
            double exp;                // Exponent factor.
            double val = _val;         // Local copy fo _val.
            double val_0 = 0.0;

            // Zero is handled first because Log10(0) is negative infinity and would give no usable
            // exponent; -0.0 also lands here.
            if (val == val_0)
            {
                mantissa = exponent = 0;
                return;
            }
            else if (Double.IsNaN(_val))
            {
                double val_nan = Double.NaN;
                mantissa = val_nan;
                // int.MaxValue marks NaN so that a caller reading only the exponent cannot take it
                // for an ordinary power of ten.
                exponent = int.MaxValue;
                return;
            }
            else if (Double.IsNegativeInfinity(_val))
            {
                mantissa = Double.NegativeInfinity;
                exponent = 0;
                return;
            }
            else if (Double.IsPositiveInfinity(_val))
            {
                mantissa = Double.PositiveInfinity;
                exponent = 0;
                return;
            }

            double val_abs = System.Math.Abs(_val);
            exp = System.Math.Log10(val_abs);
            // Floor keeps the mantissa within [1, 10); for 0.00456, Log10 is about -2.34, the
            // exponent is -3 and the mantissa 4.56. Rounding error in Log10 or Pow near exact
            // powers of ten can push the mantissa slightly outside that range.
            exponent = (int)System.Math.Floor(exp);
            mantissa = val_abs / System.Math.Pow(10.0, exponent);
            // The sign is taken from the original value and put back on the mantissa, so the
            // exponent depends only on the magnitude.
            if (val_0 > val)
            {
                mantissa *= -1.0;
            }
        }

        /// <summary>
        /// Compares the given number of significant digits of two numbers.
        /// </summary>
        /// <param name="lhs">The first number to compare.</param>
        /// <param name="rhs">The second number to compare.</param>
        /// <param name="significantDigits">The number of significant digits.</param>
        /// <param name="smallNumberPrecision">The precision for small numbers.</param>
        /// <returns>True if lhs equals rhs.</returns>
        public static bool Equals(double lhs, double rhs, SignificantDigits significantDigits, double smallNumberPrecision)
        {
            double tmp;
            bool eq_b;
            SpecialEquals eq_res;

            eq_res = IsSpecialEqual(lhs, rhs, true, out eq_b);
            if (eq_res != SpecialEquals.None)
            {
                return eq_b;
            }

            double r_m, l_m;
            int r_e, l_e;

            // Splitting the numbers.
            MantissaExponent(rhs, out r_m, out r_e);
            MantissaExponent(lhs, out l_m, out l_e);

            // The mantissa with the smaller exponent is rescaled to the larger exponent so the two
            // mantissas can be compared directly. For 123.4 (1.234, 2) and 12.34 (1.234, 1), the
            // second becomes 0.1234.
            if (l_e < r_e)
            {
                l_m *= System.Math.Pow(10.0, l_e - r_e);
            }
            else
            {
                r_m *= System.Math.Pow(10.0, r_e - l_e);
            }

            // The tolerance is one unit in the last compared digit, measured on a mantissa of
            // about 1 to 10; with 3 digits it is 0.01, so 1.234 and 1.243 match at 3 digits.
            tmp = System.Math.Pow(10.0, -((int)significantDigits - 1));

            if (System.Math.Abs(l_m - r_m) <= tmp)
            {
                return true;
            }

            // Values near zero, or of opposite sign, can have very different mantissas and
            // exponents, so an absolute tolerance is the fallback that still lets them compare
            // equal.
            return System.Math.Abs(lhs - rhs) <= smallNumberPrecision;
        }

        /// <summary>Indicates significant digits to compare in Brimeto.Geodetic.Math.DoubleComparer.Equals(System.Double,System.Double,Brimeto.Geodetic.Math.DoubleComparer.SignificantDigits,System.Double)</summary>
        public enum SignificantDigits
        {
            /// <summary>1 Significant digit.</summary>
            _1 = 1,
            /// <summary>2 Significant digits.</summary>
            _2 = 2,
            /// <summary>3 Significant digits.</summary>
            _3 = 3,
            /// <summary>4 Significant digits.</summary>
            _4 = 4,
            /// <summary>5 Significant digits.</summary>
            _5 = 5,
            /// <summary>6 Significant digits.</summary>
            _6 = 6,
            /// <summary>7 Significant digits.</summary>
            _7 = 7,
            /// <summary>8 Significant digits.</summary>
            _8 = 8,
            /// <summary>9 Significant digits.</summary>
            _9 = 9,
            /// <summary>10 Significant digits.</summary>
            _10 = 10,
            /// <summary>11 Significant digits.</summary>
            _11 = 11,
            /// <summary>12 Significant digits.</summary>
            _12 = 12,
            /// <summary>13 Significant digits.</summary>
            _13 = 13,
            /// <summary>14 Significant digits.</summary>
            _14 = 14,
            /// <summary>15 Significant digits.</summary>
            _15 = 15
        }

        /// <summary>
        /// Result of special equality comparison.
        /// </summary>
        private enum SpecialEquals
        {
            /// <summary>
            /// Special is 0, so a default-initialised SpecialEquals reads as Special, not None.
            /// </summary>
            Special = 0,
            None = 1
        }
    }
}
