using System;
using System.Runtime.InteropServices;
using Alrinor.Sdk.Common.Public.Communication.Response.Measure;
using Alrinor.Sdk.Common.Public.Enums;

namespace Alrinor.Sdk.Common.Public.Communication.Response.Response
{
  /// <summary>
  /// Contains the information about the measurement (V1) via bluetooth
  /// </summary>
  [ComVisible(true)]
  public class DistanceYetiResponse : DistanceBluetoothResponse, IEquatable<DistanceYetiResponse>
  {
    /// <summary>
    /// Constructor
    /// </summary>
    /// <param name="rawResponse">Serial response string</param>
    /// <param name="distance">Calculated distance</param>
    /// <param name="timeStampAndFlags">Time stamp and flags</param>
    public DistanceYetiResponse(string rawResponse, MeasuredLengthValue distance, short timeStampAndFlags)
        : base(rawResponse, distance)
    {
      // The raw short holds the time in bits 0..12 and flags in bits 13..15, so a set timeout bit
      // makes the value negative.
      TimeStampAndFlags = timeStampAndFlags;
    }

    #region Public Properties

    /// <summary>
    /// Time difference between measurement and sending of data in msec
    /// In binary                            hex
    /// Bit 0..12 Time stamp for "internal "  0000 1111 1111 1111
    /// Bit 13 Unused                         0010 0000 0000 0000
    /// Bit 14 Manually triggered             0100 0000 0000 0000
    /// Bit 15 Timeout                        1000 0000 0000 0000
    /// </summary>
    public short TimeStampAndFlags { get; }

    #endregion

    #region Equals

    /// <summary>Indicates whether the current object is equal to another object of the same type.</summary>
    /// <returns>true if the current object is equal to the <paramref name="other"></paramref> parameter; otherwise, false.</returns>
    /// <param name="other">An object to compare with this object.</param>
    public bool Equals(DistanceYetiResponse other)
    {
      if (ReferenceEquals(null, other))
        return false;
      if (ReferenceEquals(this, other))
        return true;
      // Flag bits take part in equality along with the time.
      return base.Equals(other) && TimeStampAndFlags == other.TimeStampAndFlags;
    }

    /// <summary>
    ///     Equality operator
    /// </summary>
    public override bool Equals(object obj)
    {
      if (ReferenceEquals(null, obj)) return false;
      if (ReferenceEquals(this, obj)) return true;
      // An exact type check keeps this type from ever equalling DistanceBluetoothResponse.
      if (obj.GetType() != GetType()) return false;
      return Equals((DistanceYetiResponse) obj);
    }

    /// <summary>Serves as a hash function for a particular type.</summary>
    /// <returns>A hash code for the current <see cref="T:System.Object"></see>.</returns>
    public override int GetHashCode()
    {
      unchecked
      {
        // Mixed into the Distance hash from the base class.
        return (base.GetHashCode()*397) ^ TimeStampAndFlags.GetHashCode();
      }
    }

    #endregion
  }
}
