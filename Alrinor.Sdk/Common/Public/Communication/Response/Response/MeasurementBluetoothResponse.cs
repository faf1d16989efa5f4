using System;
using System.Runtime.InteropServices;
using Alrinor.Sdk.Common.Public.Communication.Response.Measure;

namespace Alrinor.Sdk.Common.Public.Communication.Response.Response
{
  /// <summary>
  /// Contains the information about the measurement (V8)
  /// </summary>
    [ComVisible(true)]
  public class MeasurementBluetoothResponse : DistanceAndInclinationBluetoothResponse,
    IEquatable<MeasurementBluetoothResponse>
  {
    /// <summary>
    /// Constructor
    /// </summary>
    /// <param name="rawResponse">Serial response string</param>
    /// <param name="distance">Calculated distance</param>
    /// <param name="inclination">Inclination angle</param>
    /// <param name="direction">Direction angle</param>
    public MeasurementBluetoothResponse(string rawResponse, MeasuredLengthValue distance, MeasuredAngleValue inclination,
      MeasuredAngleValue direction)
        : base(rawResponse, distance, inclination)
    {
      // Direction may be null; equality, hashing and ToString all handle it.
      Direction = direction;
    }

    #region Public Properties

    /// <summary>
    /// Direction angle
    /// </summary>
    public MeasuredAngleValue Direction { get; }

    #endregion

    #region Overrides

    /// <summary>Returns a string that represents the current object.</summary>
    /// <returns>A string that represents the current object.</returns>
    /// <filterpriority>2</filterpriority>
    public override string ToString()
    {
      // string.Format prints null values as empty text, so a missing angle shows as nothing
      // instead of throwing.
      var data = string.Format("Response of type {0} : Distance = {1}, Direction = {2}, Inclination = {3}",
        GetType().Name, Distance, Direction, Inclination);
      return data;
    }

    #endregion

    #region Equals

    /// <summary>Indicates whether the current object is equal to another object of the same type.</summary>
    /// <returns>true if the current object is equal to the <paramref name="other"></paramref> parameter; otherwise, false.</returns>
    /// <param name="other">An object to compare with this object.</param>
    public bool Equals(MeasurementBluetoothResponse other)
    {
      if (ReferenceEquals(null, other))
        return false;
      if (ReferenceEquals(this, other))
        return true;
      // Distance and Inclination are checked by the base class first, then Direction is compared.
      return base.Equals(other) && Equals(Direction, other.Direction);
    }

    /// <summary>
    ///     Equality operator
    /// </summary>
    public override bool Equals(object obj)
    {
      if (ReferenceEquals(null, obj)) return false;
      if (ReferenceEquals(this, obj)) return true;
      // An exact type check keeps this type from ever equalling
      // DistanceAndInclinationBluetoothResponse with the same values.
      if (obj.GetType() != GetType()) return false;
      return Equals((MeasurementBluetoothResponse) obj);
    }

    /// <summary>Serves as a hash function for a particular type. </summary>
    /// <returns>A hash code for the current <see cref="T:System.Object"></see>.</returns>
    /// <filterpriority>2</filterpriority>
    public override int GetHashCode()
    {
      unchecked
      {
        // Extends the hash chain of Distance and then Inclination; a null Direction adds 0.
        return (base.GetHashCode()*397) ^ (Direction != null ? Direction.GetHashCode() : 0);
      }
    }

    #endregion
  }
}
