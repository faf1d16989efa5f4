using System;
using System.Globalization;
using System.Runtime.InteropServices;

namespace Alrinor.Sdk.Common.Public.Communication.Response.Measure
{
    /// <summary>
    /// Base class for measured values.
    /// </summary>
    [ComVisible(true)]
    public abstract class MeasuredValueBase
    {
        /// <summary>
        /// Name of the unit used in measured value.
        /// </summary>
        public string Unit;

        /// <summary>
        /// Precision of measured value.
        /// </summary>
        protected byte Precision;

        /// <summary>
        /// -1 marks "not computed yet". The getter caches any non-negative result.
        /// </summary>
        private double _convertedValue = -1;

        /// <summary>
        /// Gets the measured value by specified measurement unit.
        /// </summary>
        /// <returns>The value.</returns>
        protected abstract double GetValue();

        /// <summary>
        /// Constructor of <see cref="MeasuredValueBase"/>.
        /// </summary>
        /// <param name="value">Measured value.</param>
        /// <param name="unitEnum">Unit for measured value.</param>
        protected MeasuredValueBase(double value, short unitEnum)
        {
            OriginalValue = value;
        }

        /// <summary>
        /// Original measured value in specified unit.
        /// </summary>
        public double OriginalValue { get; }

        /// <summary>
        /// Originally measured value in presented unit.
        /// </summary>
        public double ConvertedValue
        {
            get
            {
                // Converts and rounds lazily on first read, in that order: the unit conversion
                // runs before rounding.
                if (_convertedValue < 0)
                {
                    var value = GetValue();
                    _convertedValue = RoundValue(value);
                }

                return _convertedValue;
            }
        }

        /// <summary>
        /// Round value to specified Precision.
        /// </summary>
        /// <param name="value">Value to round.</param>
        /// <returns>Rounded value.</returns>
        protected virtual double RoundValue(double value)
        {
            // Uses the default banker's rounding, so 2.345 at precision 2 gives 2.34.
            return Math.Round(value, Precision);
        }

        /// <summary>
        /// String representation of this object.
        /// </summary>
        /// <returns>String representation.</returns>
        public override string ToString()
        {
            // Invariant culture keeps the decimal point a dot whatever the thread culture is;
            // Precision sets the digit count.
            return ConvertedValue.ToString($"F{Precision}", CultureInfo.InvariantCulture) + " " + Unit;
        }

        /// <summary>
        /// Compares the original values of both measured values.
        /// </summary>
        public bool Equals(MeasuredValueBase other)
        {
            if (other is null)
            {
                return false;
            }

            if (ReferenceEquals(this, other))
            {
                return true;
            }

            // Compares the raw values within 0.001, ignoring the unit. The hash therefore depends on
            // neither.
            return Math.Abs(OriginalValue - other.OriginalValue) < 0.001f;
        }

        /// <inheritdoc/>
        public override bool Equals(object obj)
        {
            if (obj is null)
            {
                return false;
            }

            if (ReferenceEquals(this, obj))
            {
                return true;
            }

            // Requires the exact runtime type, so a length never equals an angle with the same raw
            // value.
            return obj.GetType() == GetType() && Equals((MeasuredValueBase)obj);
        }

        /// <inheritdoc/>
        public override int GetHashCode()
        {
            unchecked
            {
                // Uses only the runtime type, since equal values may differ in raw value and unit.
                return GetType().GetHashCode();
            }
        }
    }
}
