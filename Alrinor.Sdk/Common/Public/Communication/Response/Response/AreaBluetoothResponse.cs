using System;
using System.Runtime.InteropServices;
using Alrinor.Sdk.Common.Public.Communication.Response.Response;
using Alrinor.Sdk.Common.Public.Device;

namespace Alrinor.Sdk.Common.Public.Communication.Response.Response
{
  /// <summary>
  /// Represents the area measurement via bluetooth
  /// </summary>
  [ComVisible(true)]
  public class AreaBluetoothResponse : ResponseBase, IEquatable<AreaBluetoothResponse>, IMeasureBluetoothResponse
  {
    /// <summary>
    /// Constructor
    /// </summary>
    /// <param name="rawResponse">Serial response string</param>
    /// <param name="area">Calculated Area</param>
    public AreaBluetoothResponse(string rawResponse, Measure.MeasuredAreaValue area) : base(rawResponse)
    {
      // Area is not checked and may be null; equality and hashing both handle a null Area.
      Area = area;
    }

    #region Public Properties

    /// <summary>
    /// Measured Area
    /// </summary>
    public Measure.MeasuredAreaValue Area { get; }

    #endregion

    #region Equals

    /// <summary>Indicates whether the current object is equal to another object of the same type.</summary>
    /// <returns>true if the current object is equal to the <paramref name="other">parameter</paramref>; otherwise, false.</returns>
    /// <param name="other">An object to compare with this object.</param>
    public bool Equals(AreaBluetoothResponse other)
    {
      // Equality compares only Area. RawResponse is not compared, so two replies with different
      // raw text but the same Area are equal.
      if (ReferenceEquals(null, other))
        return false;
      if (ReferenceEquals(this, other))
        return true;
      return Equals(Area, other.Area);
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
      // An exact type check keeps a derived response from ever being equal to this base type.
      if (obj.GetType() != GetType())
        return false;
      return Equals((AreaBluetoothResponse) obj);
    }

    /// <summary>Serves as a hash function for a particular type. </summary>
    /// <returns>A hash code for the current <see cref="T:System.Object"></see>.</returns>
    /// <filterpriority>2</filterpriority>
    public override int GetHashCode()
    {
      unchecked
      {
        // A null Area hashes as 0. Only Area is hashed, matching what equality compares.
        return Area != null ? Area.GetHashCode() : 0;
      }
    }

    #endregion
  }
}
