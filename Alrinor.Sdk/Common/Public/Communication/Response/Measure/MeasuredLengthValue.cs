/*
 * Builds a length value from metres. The constructor copies precision, unit code, fraction flag,
 * target LengthUnit and denominator from the enum's LengthUnitInfoAttribute. GetValue converts
 * with UnitsNet. RoundValue and ToString branch on the fraction flag: decimal values use the base
 * rounding and format, while fractioned ones go through FeetAndInchesFractionExtensions, as inches
 * alone or as feet and inches. Subclasses override RoundValue and read BaseUnitEnum.
 */
using System;
using System.Runtime.InteropServices;
using Alrinor.Sdk.Common.Internal.Extensions;
using Alrinor.Sdk.Common.Public.Attributes;
using Alrinor.Sdk.Common.Public.Enums;
using UnitsNet;
using UnitsNet.Units;

namespace Alrinor.Sdk.Common.Public.Communication.Response.Measure
{
    /// <summary>
    /// Measured value with length.
    /// </summary>
    [ComVisible(true)]
    public class MeasuredLengthValue : MeasuredValueBase, IEquatable<MeasuredLengthValue>
    {
        /// <summary>
        /// Unit the value is presented in.
        /// </summary>
        protected readonly LengthUnit BaseUnit;

        /// <summary>
        /// Is the value presented as fraction.
        /// </summary>
        protected readonly bool Fractioned;

        /// <summary>
        /// Unit enum the value was created with.
        /// </summary>
        protected LengthUnitEnum BaseUnitEnum;

        /// <summary>
        /// Denominator passed to the fraction helpers; decimal units do not use it.
        /// </summary>
        private readonly double _denominator;

        /// <summary>
        /// Constructor of <see cref="MeasuredLengthValue"/>.
        /// </summary>
        /// <param name="value">Measured value.</param>
        /// <param name="unitEnum">Unit for measured value.</param>
        public MeasuredLengthValue(double value, LengthUnitEnum unitEnum = LengthUnitEnum.MeterMm) : base(value, (short)unitEnum)
        {
            var attribute = unitEnum.GetAttributeOfType<LengthUnitInfoAttribute>();
            // Kept so subclasses can branch on the requested enum value, not only on the resolved
            // LengthUnit.
            BaseUnitEnum = unitEnum;
            Precision = attribute.Precision;
            Unit = attribute.BaseUnitCode;
            Fractioned = attribute.Factor;
            BaseUnit = attribute.BaseUnit;
            _denominator = attribute.Denominator;
        }

        /// <inheritdoc/>
        public bool Equals(MeasuredLengthValue other)
        {
            return base.Equals(other);
        }

        /// <inheritdoc/>
        public override string ToString()
        {
            if (!Fractioned)
            {
                return base.ToString();
            }

            // A non-inch fractioned unit is written as feet and inches, an inch unit as inches
            // with the unit code. A null from either helper becomes an empty string.
            return BaseUnit != LengthUnit.Inch
                ? FeetAndInchesFractionExtensions.ToFeetAndInchesFractionsString(ConvertedValue, _denominator) ?? string.Empty
                : FeetAndInchesFractionExtensions.ToInchesFractionsString(ConvertedValue, Unit, _denominator) ?? string.Empty;
        }

        /// <summary>
        /// With an inch base unit, 1.5 m gives about 59.055.
        /// </summary>
        protected override double GetValue()
        {
            return Length.From(OriginalValue, LengthUnit.Meter).As(BaseUnit);
        }

        protected override double RoundValue(double value)
        {
            if (!Fractioned)
            {
                return base.RoundValue(value);
            }

            // The base ConvertedValue getter calls this, so the fraction helpers snap the value
            // before ToString formats it again.
            return BaseUnit == LengthUnit.Inch
                ? FeetAndInchesFractionExtensions.ToInchesFractions(value, _denominator)
                : FeetAndInchesFractionExtensions.ToFeetAndInchesFractions(value, _denominator);
        }
    }
}
