/*
 * For LengthUnitEnum.Inch, this length value shows three decimals and rounds decimal inches to the
 * nearest 0.005.
 */
using System;
using System.Runtime.InteropServices;
using Alrinor.Sdk.Common.Public.Enums;

namespace Alrinor.Sdk.Common.Public.Communication.Response.Measure
{
    /// <summary>
    /// Measured length value in inch. Value's precision will be 0.000.
    /// </summary>
    [ComVisible(true)]
    public class InchesExtendedMeasuredLengthValue : MeasuredLengthValue
    {
        /// <summary>
        /// Constructor of <see cref="MeasuredLengthValue"/>.
        /// </summary>
        /// <param name="value">Measured value.</param>
        /// <param name="unitEnum">Unit for measured value.</param>
        public InchesExtendedMeasuredLengthValue(double value, LengthUnitEnum unitEnum = LengthUnitEnum.MeterMm)
            : base(value, unitEnum)
        {
            // This runs after the base constructor has set Precision from the attribute, so only
            // the Inch enum value is raised to three decimals.
            if (unitEnum == LengthUnitEnum.Inch)
            {
                Precision = 3;
            }
        }

        protected override double RoundValue(double value)
        {
            // Other units and fractioned inches fall back to the MeasuredLengthValue rounding.
            return BaseUnit == UnitsNet.Units.LengthUnit.Inch && Fractioned == false
              ? GetRoundedInchesValue(value)
              : base.RoundValue(value);
        }

        private double GetRoundedInchesValue(double value)
        {
            // Rounding a fifth of the value and dividing back by 0.2 snaps to steps of 0.005 at
            // Precision 3: 1.2374 gives 0.24748, then 0.247, then 1.235. The second Round trims
            // float error left by the division.
            var first = Math.Round(0.2 * value, Precision, MidpointRounding.AwayFromZero) / 0.2;
            var result = Math.Round(first, Precision);

            return result;
        }
    }
}
