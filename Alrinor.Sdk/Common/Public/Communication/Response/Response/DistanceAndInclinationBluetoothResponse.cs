using System;
using System.Runtime.InteropServices;
using Alrinor.Sdk.Common.Public.Communication.Response.Measure;

namespace Alrinor.Sdk.Common.Public.Communication.Response.Response
{
  /// <summary>
  /// Contains measured distance and inclination (V0)
  /// </summary>
  [ComVisible(true)]
  public class DistanceAndInclinationBluetoothResponse : DistanceBluetoothResponse,
    IEquatable<DistanceAndInclinationBluetoothResponse>
  {
    /// <summary>
    /// Constructor
    /// <param name="rawResponse">Serial response string</param>
    /// <param name="distance">Calculated distance</param>
    /// <param name="inclination">Inclination value</param>
    /// </summary>
    public DistanceAndInclinationBluetoothResponse(string rawResponse, MeasuredLengthValue distance,
      MeasuredAngleValue inclination)
        : base(rawResponse, distance)
    {
      // Inclination may be null; equality and hashing handle null through static Equals and a 0
      // hash.
      Inclination = inclination;
    }

    #region Public Properties

    /// <summary>
    /// Inclination
    /// </summary>
    public MeasuredAngleValue Inclination { get; }

    #endregion

    #region Equals

    /// <summary>
    ///     Equality operator
    /// </summary>
    public bool Equals(DistanceAndInclinationBluetoothResponse other)
    {
      if (ReferenceEquals(null, other)) return false;
      if (ReferenceEquals(this, other)) return true;
      // base.Equals compares Distance first, so two replies are equal only when both Distance and
      // Inclination match.
      return base.Equals(other) && Equals(Inclination, other.Inclination);
    }

    /// <summary>Determines whether the specified object is equal to the current object.</summary>
    /// <returns>true if the specified object  is equal to the current object; otherwise, false.</returns>
    /// <param name="obj">The object to compare with the current object. </param>
    public override bool Equals(object obj)
    {
      if (ReferenceEquals(null, obj)) return false;
      if (ReferenceEquals(this, obj)) return true;
      // An exact type check means a reply of this type never equals a plain
      // DistanceBluetoothResponse with the same Distance, and the reverse holds too.
      if (obj.GetType() != GetType()) return false;
      return Equals((DistanceAndInclinationBluetoothResponse) obj);
    }

    /// <summary>Serves as a hash function for a particular type. </summary>
    /// <returns>A hash code for the current <see cref="T:System.Object"></see>.</returns>
    public override int GetHashCode()
    {
      unchecked
      {
        // This builds on the Distance hash from the base class, so a change there changes this
        // hash as well.
        return (base.GetHashCode()*397) ^ (Inclination != null ? Inclination.GetHashCode() : 0);
      }
    }

    #endregion
  }
}
