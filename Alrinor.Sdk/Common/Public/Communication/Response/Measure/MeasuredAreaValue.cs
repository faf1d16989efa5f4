/*
 * Builds an area value from square metres. The constructor copies precision, unit code and the
 * target AreaUnit from the enum's AreaUnitInfoAttribute. GetValue converts with UnitsNet when the
 * base class first needs the converted value.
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
    /// Measured value with area.
    /// </summary>
    [ComVisible(true)]
    public class MeasuredAreaValue : MeasuredValueBase, IEquatable<MeasuredAreaValue>
    {
        private readonly AreaUnit _baseUnit;

        /// <summary>
        /// Constructor of <see cref="MeasuredAreaValue"/>.
        /// </summary>
        /// <param name="value">Measured value.</param>
        /// <param name="unitEnum">Unit for measured value.</param>
        public MeasuredAreaValue(double value, AreaUnitEnum unitEnum) : base(value, (short)unitEnum)
        {
            var attribute = unitEnum.GetAttributeOfType<AreaUnitInfoAttribute>();
            Precision = attribute.Precision;
            Unit = attribute.BaseUnitCode;
            // Only the AreaUnit is kept; the enum itself is not stored.
            _baseUnit = attribute.BaseUnit;
        }

        /// <inheritdoc/>
        public bool Equals(MeasuredAreaValue other)
        {
            return base.Equals(other);
        }

        protected override double GetValue()
        {
            // With a square-foot base unit, for example, 2 m² becomes about 21.53.
            return Area.From(OriginalValue, AreaUnit.SquareMeter).As(_baseUnit);
        }
    }
}
