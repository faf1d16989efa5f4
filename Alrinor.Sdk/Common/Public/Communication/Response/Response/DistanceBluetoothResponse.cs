using System;
using System.Runtime.InteropServices;
using Alrinor.Sdk.Common.Public.Communication.Response.Response;
using Alrinor.Sdk.Common.Public.Device;

namespace Alrinor.Sdk.Common.Public.Communication.Response.Response
{
  /// <summary>
  /// Represents the length between the instrument and measured point via bluetooth
  /// </summary>
  [ComVisible(true)]
  public class DistanceBluetoothResponse : ResponseBase, IEquatable<DistanceBluetoothResponse>, IMeasureBluetoothResponse
  {
    /// <summary>
    /// Constructor
    /// </summary>
    /// <param name="rawResponse">Serial response string</param>
    /// <param name="distance">calculated distance</param>
    public DistanceBluetoothResponse(string rawResponse, Measure.MeasuredLengthValue distance) : base(rawResponse)
    {
      // Distance may be null; equality and hashing both handle a null Distance.
      Distance = distance;
    }

    #region Public Properties

    /// <summary>
    /// Measured Distance
    /// </summary>
    public Measure.MeasuredLengthValue Distance { get; }

    #endregion

    #region Equals

    /// <summary>Indicates whether the current object is equal to another object of the same type.</summary>
    /// <returns>true if the current object is equal to the <paramref name="other">parameter</paramref>; otherwise, false.</returns>
    /// <param name="other">An object to compare with this object.</param>
    public bool Equals(DistanceBluetoothResponse other)
    {
      if (ReferenceEquals(null, other))
        return false;
      if (ReferenceEquals(this, other))
        return true;
      // static Equals treats two null distances as equal, and otherwise calls the value's own
      // Equals.
      return Equals(Distance, other.Distance);
    }

    /// <summary>Determines whether the specified object is equal to the current object.</summary>
    /// <returns>true if the specified object  is equal to the current object; otherwise, false.</returns>
    /// <param name="obj">The object to compare with the current object. </param>
    /// <filterpriority>2</filterpriority>
    public override bool Equals(object obj)
    {
      if (ReferenceEquals(null, obj))
        return false;
      if (ReferenceEquals(this, obj))
        return true;
      // An exact type check keeps derived replies from being equal to this type even when Distance
      // matches.
      if (obj.GetType() != GetType())
        return false;
      return Equals((DistanceBluetoothResponse) obj);
    }

    /// <summary>Serves as a hash function for a particular type. </summary>
    /// <returns>A hash code for the current <see cref="T:System.Object"></see>.</returns>
    /// <filterpriority>2</filterpriority>
    public override int GetHashCode()
    {
      unchecked
      {
        // Derived replies chain onto this hash, so changing it changes all of their hashes.
        return Distance != null ? Distance.GetHashCode() : 0;
      }
    }

    #endregion
  }
}
