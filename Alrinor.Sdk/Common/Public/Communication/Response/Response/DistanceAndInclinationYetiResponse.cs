using System;
using System.Runtime.InteropServices;
using Alrinor.Sdk.Common.Public.Communication.Response.Measure;
using Alrinor.Sdk.Common.Public.Enums;

namespace Alrinor.Sdk.Common.Public.Communication.Response.Response
{
  /// <summary>
  /// Contains the information about the measurement (V3) via bluetooth
  /// </summary>
  [ComVisible(true)]
  public class DistanceAndInclinationYetiResponse : DistanceAndInclinationBluetoothResponse,
    IEquatable<DistanceAndInclinationYetiResponse>
  {
    /// <summary>
    /// Constructor
    /// </summary>
    /// <param name="rawResponse">Serial response string</param>
    /// <param name="distance">Calculated distance</param>
    /// <param name="inclination">Inclination</param>
    /// <param name="timeStampAndFlags">Time stamp and flags</param>
    public DistanceAndInclinationYetiResponse(string rawResponse, MeasuredLengthValue distance,
      MeasuredAngleValue inclination, short timeStampAndFlags)
        : base(rawResponse, distance, inclination)
    {
      // The timestamp and flag bits are stored raw. Because the type is short, bit 15 (timeout)
      // makes the value negative, for example 0x8000 becomes -32768.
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
    public bool Equals(DistanceAndInclinationYetiResponse other)
    {
      if (ReferenceEquals(null, other))
        return false;
      if (ReferenceEquals(this, other))
        return true;
      // The whole short is compared, so two replies with the same time but different flag bits are
      // not equal.
      return base.Equals(other) && TimeStampAndFlags == other.TimeStampAndFlags;
    }

    /// <summary>
    ///     Equality operator
    /// </summary>
    public override bool Equals(object obj)
    {
      if (ReferenceEquals(null, obj)) return false;
      if (ReferenceEquals(this, obj)) return true;
      // An exact type check keeps this type from ever equalling its parent with the same values.
      if (obj.GetType() != GetType()) return false;
      return Equals((DistanceAndInclinationYetiResponse) obj);
    }

    /// <summary>Serves as a hash function for a particular type.</summary>
    /// <returns>A hash code for the current <see cref="T:System.Object"></see>. </returns>
    public override int GetHashCode()
    {
      unchecked
      {
        // All 16 bits take part, flags included.
        return (base.GetHashCode()*397) ^ TimeStampAndFlags.GetHashCode();
      }
    }

    #endregion
  }
}
