/*
 * Wraps a temperature reading that ToString labels in degrees Celsius. Equals and GetHashCode both
 * use the double alone, exactly and with no tolerance.
 */
using System;
using System.Runtime.InteropServices;

namespace Alrinor.Sdk.Common.Public.Communication.Response.Measure
{
    /// <summary>
    /// Class presenting measured temperature value.
    /// </summary>
    [ComVisible(true)]
    public class TemperatureValue : IEquatable<TemperatureValue>
    {
        /// <summary>Constructor.</summary>
        /// <param name="value">Temperature value.</param>
        public TemperatureValue(double value)
        {
            Value = value;
        }

      /// <summary>
      /// Temperature value.
      /// </summary>
      public double Value { get; }

      /// <inheritdoc/>
        public bool Equals(TemperatureValue other)
        {
            if (other is null)
            {
                return false;
            }

            if (ReferenceEquals(this, other))
            {
                return true;
            }

            // double.Equals needs an exact match, so 20.0 and 20.0000001 differ; it also treats
            // NaN as equal to NaN.
            return Value.Equals(other.Value);
        }

        /// <inheritdoc/>
        public override string ToString()
        {
            // No culture is passed, so the decimal separator follows the current culture; with a
            // period separator, 21.456 gives "21.46 °C".
            return $"{Value:F2} °C";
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

            // The exact type check keeps a derived instance from equalling a base one.
            return obj.GetType() == GetType() && Equals((TemperatureValue)obj);
        }

        /// <inheritdoc/>
        public override int GetHashCode()
        {
            return Value.GetHashCode();
        }
    }
}
