/*
 * Builds an angle value from radians. The constructor copies precision and unit code from the
 * enum's AngleUnitInfoAttribute and keeps the enum itself. MeasuredAngleExtensions then uses that
 * enum for the conversion. Unlike the other measured values, the conversion is keyed on the enum
 * rather than on a library unit.
 */
using System;
using System.Runtime.InteropServices;
using Alrinor.Sdk.Common.Internal.Extensions;
using Alrinor.Sdk.Common.Public.Attributes;
using Alrinor.Sdk.Common.Public.Enums;

namespace Alrinor.Sdk.Common.Public.Communication.Response.Measure
{
    /// <summary>
    /// Measured value with angle.
    /// </summary>
    [ComVisible(true)]
    public class MeasuredAngleValue : MeasuredValueBase, IEquatable<MeasuredAngleValue>
    {
        private readonly AngleUnitEnum _baseUnit;

        /// <summary>
        /// Constructor of <see cref="MeasuredAngleValue"/>.
        /// </summary>
        /// <param name="value">Measured value in radians.</param>
        /// <param name="unit">Unit for measured value.</param>
        public MeasuredAngleValue(double value, AngleUnitEnum unit = AngleUnitEnum.DegPm90) : base(value, (short)unit)
        {
            var attribute = unit.GetAttributeOfType<AngleUnitInfoAttribute>();
            Precision = attribute.Precision;
            Unit = attribute.BaseUnitCode;
            _baseUnit = unit;
        }

        /// <inheritdoc/>
        public bool Equals(MeasuredAngleValue other)
        {
            // The base ignores the unit, so angles made with different enum values compare equal
            // when their radian values are within 0.001.
            return base.Equals(other);
        }

        protected override double GetValue()
        {
            return MeasuredAngleExtensions.ConvertRadianTo(OriginalValue, _baseUnit);
        }
    }
}
