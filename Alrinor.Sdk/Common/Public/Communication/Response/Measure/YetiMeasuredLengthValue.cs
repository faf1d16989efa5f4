using System;
using System.Runtime.InteropServices;
using Alrinor.Sdk.Common.Public.Enums;

namespace Alrinor.Sdk.Common.Public.Communication.Response.Measure
{
    /// <summary>
    /// Measured length value. Values in tenths of millimetres are floored.
    /// </summary>
    [ComVisible(true)]
    public class YetiMeasuredLengthValue : InchesExtendedMeasuredLengthValue
    {
        /// <summary>
        /// Constructor of <see cref="MeasuredLengthValue"/>.
        /// </summary>
        /// <param name="value">Measured value.</param>
        /// <param name="unitEnum">Unit for measured value.</param>
        public YetiMeasuredLengthValue(double value, LengthUnitEnum unitEnum = LengthUnitEnum.MeterMm)
            : base(value, unitEnum)
        {
        }

        protected override double RoundValue(double value)
        {
            // Only the two tenth-of-millimetre units are floored; everything else uses the
            // inch-aware rounding.
            return BaseUnitEnum == LengthUnitEnum.MeterMm10Th || BaseUnitEnum == LengthUnitEnum.Mm10Th
              ? GetYetiFlooredMmValue(value)
              : base.RoundValue(value);
        }

        private double GetYetiFlooredMmValue(double value)
        {
            // Truncates toward negative infinity at Precision decimals. For example, 1.23456 at
            // precision 4 gives 1.2345 rather than rounding up to 1.2346.
            var base10 = Math.Pow(10, Precision);
            var result = Math.Floor(value * base10) / base10;

            return result;
        }
    }
}
