/*
 * Builds a volume value from cubic metres. The constructor copies precision, unit code and the
 * target VolumeUnit from the enum's VolumeUnitInfoAttribute. GetValue converts with a fixed
 * divisor for cubic feet and with UnitsNet for every other unit.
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
    /// Measured value with volume.
    /// </summary>
    [ComVisible(true)]
    public class MeasuredVolumeValue : MeasuredValueBase, IEquatable<MeasuredVolumeValue>
    {
        private readonly VolumeUnit _baseUnit;

        /// <summary>
        /// Constructor of <see cref="MeasuredVolumeValue"/>.
        /// </summary>
        /// <param name="value">Measured value.</param>
        /// <param name="unitEnum">Unit for measured value.</param>
        public MeasuredVolumeValue(double value, VolumeUnitEnum unitEnum) : base(value, (short)unitEnum)
        {
            var attribute = unitEnum.GetAttributeOfType<VolumeUnitInfoAttribute>();
            Precision = attribute.Precision;
            Unit = attribute.BaseUnitCode;
            _baseUnit = attribute.BaseUnit;
        }

        /// <inheritdoc/>
        public bool Equals(MeasuredVolumeValue other)
        {
            return base.Equals(other);
        }

        protected override double GetValue()
        {
            // The divisor is cubic metres per cubic foot, so 1 m³ gives about 35.315 ft³; every
            // other unit is converted by UnitsNet from CubicMeter.
            return _baseUnit == VolumeUnit.CubicFoot
                ? OriginalValue / 0.0283168466
                : Volume.From(OriginalValue, VolumeUnit.CubicMeter).As(_baseUnit);
        }
    }
}
