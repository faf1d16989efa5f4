using System;
using System.Runtime.InteropServices;
using Alrinor.Sdk.Common.Public.Enums;

namespace Alrinor.Sdk.Common.Public.Communication.Response.Response
{
  /// <summary>
  /// Contains device battery information via instant voltage and status (%)
  /// </summary>
  [ComVisible(true)]
  public class BatteryStatusResponse : ResponseBase, IEquatable<BatteryStatusResponse>
  {
    /// <summary>
    /// Constructor
    /// <param name="rawResponse">Serial response string</param>
    /// <param name="batteryVoltage">Battery voltage</param>
    /// <param name="batteryStatus">Battery status percentage</param>
    /// </summary>
    public BatteryStatusResponse(string rawResponse, float batteryVoltage, BatteryStatusEnum batteryStatus)
        : base(rawResponse)
    {
      // Voltage and status are stored as passed, with no range check.
      BatteryVoltage = batteryVoltage;
      BatteryStatus = batteryStatus;
    }

    /// <summary>
    /// Battery Voltage
    /// </summary>
    public float BatteryVoltage { get; }

    /// <summary>
    /// Battery status percentage
    /// </summary>
    public BatteryStatusEnum BatteryStatus { get; }

    /// <summary>
    ///     Equality operator
    /// </summary>
    public bool Equals(BatteryStatusResponse other)
    {
      if (ReferenceEquals(null, other)) return false;
      if (ReferenceEquals(this, other)) return true;
      // The float is compared with Equals, not ==, so NaN equals NaN here and a voltage of NaN
      // still matches itself.
      return BatteryVoltage.Equals(other.BatteryVoltage) && BatteryStatus == other.BatteryStatus;
    }

    /// <summary>Determines whether the specified object is equal to the current object.</summary>
    /// <returns>true if the specified object  is equal to the current object; otherwise, false.</returns>
    /// <param name="obj">The object to compare with the current object. </param>
    public override bool Equals(object obj)
    {
      if (ReferenceEquals(null, obj)) return false;
      if (ReferenceEquals(this, obj)) return true;
      // An exact type check keeps a subclass from ever being equal to this type.
      if (obj.GetType() != GetType()) return false;
      return Equals((BatteryStatusResponse) obj);
    }

    /// <summary>Serves as a hash function for a particular type. </summary>
    /// <returns>A hash code for the current <see cref="T:System.Object"></see>.</returns>
    public override int GetHashCode()
    {
      unchecked
      {
        // unchecked lets the multiplication by 397 wrap around on overflow instead of throwing.
        var hashCode = BatteryVoltage.GetHashCode();
        // The enum is cast to its integer value so it can be mixed into the hash.
        hashCode = (hashCode*397) ^ (int) BatteryStatus;
        return hashCode;
      }
    }
  }
}
