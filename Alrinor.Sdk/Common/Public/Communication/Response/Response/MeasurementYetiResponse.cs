/*
 * Extends the Bluetooth measurement response with a short holding time stamp and flags. Equality
 * needs an exact runtime type match, a passing base equality check and the same short value. The
 * hash mixes the base hash with the hash of the short.
 */
using System;
using System.Runtime.InteropServices;
using Alrinor.Sdk.Common.Public.Communication.Response.Measure;

namespace Alrinor.Sdk.Common.Public.Communication.Response.Response
{    
    /// <summary>
    /// Measurement response model with time stamp and flags.
    /// </summary>
    [ComVisible(true)]
    public class MeasurementYetiResponse : MeasurementBluetoothResponse,IEquatable<MeasurementYetiResponse>
    {
        /// <summary>Constructor.</summary>
        /// <param name="rawResponse">Raw response.</param>
        /// <param name="distance">Measured distance value.</param>
        /// <param name="inclination">Measured inclination value.</param>
        /// <param name="direction">Measured direction value.</param>
        /// <param name="timeStampAndFlags">Time stamp and flags.</param>
        public MeasurementYetiResponse(string rawResponse, MeasuredLengthValue distance, MeasuredAngleValue inclination, MeasuredAngleValue direction, short timeStampAndFlags)
            : base(rawResponse, distance, inclination, direction)
        {
            // Stored as passed; the short is not split into its time stamp and flags here.
            TimeStampAndFlags = timeStampAndFlags;
        }
        /// <summary>
        /// Returns TimeStampAndFlags.
        /// </summary>
        public short TimeStampAndFlags { get; }

        /// <inheritdoc/>
        public bool Equals(MeasurementYetiResponse other)
        {
            if (other is null)
            {
                return false;
            }

            if (ReferenceEquals(this, other))
            {
                return true;
            }

            // The base check runs first; the short is compared only if that check passes.
            return base.Equals(other) && TimeStampAndFlags == other.TimeStampAndFlags;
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

            // Because the exact runtime type must match, a subclass instance never equals a
            // MeasurementYetiResponse, even with equal fields.
            return obj.GetType() == GetType() && Equals((MeasurementYetiResponse)obj);
        } 

       /// <inheritdoc/>
        public override int GetHashCode()
        {
            unchecked
            {
                // The base hash is multiplied by 397, wrapping on overflow under unchecked, then
                // XORed with the short's hash, giving (h * 397) ^ f.
                var hashCode = base.GetHashCode() * 397;
                hashCode ^= TimeStampAndFlags.GetHashCode();
                return hashCode;
            }
        }
    }
}
