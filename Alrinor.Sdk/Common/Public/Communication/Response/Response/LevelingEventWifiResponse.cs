using System;
using System.Runtime.InteropServices;

namespace Alrinor.Sdk.Common.Public.Communication.Response.Response
{
  /// <summary>
  /// Contains the event of Orientation Angle Monitor in Wifi
  /// The event value is:
  /// INNENMESSUNG           //Inner mode channel switch
  /// Notification format: @EVNT: INNENMESSUNG
  /// </summary> 
  [ComVisible(true)]
  public class LevelingEventWifiResponse : ResponseBase, IEquatable<LevelingEventWifiResponse>
  {
    /// <summary>
    /// Constructor
    /// </summary>
    /// <param name="rawResponse">Serial response string</param>
    public LevelingEventWifiResponse(string rawResponse) : base(rawResponse)
    {
      // Event is the whole raw string, not just the code after the prefix. Two notifications with
      // different spacing are therefore not equal.
      Event = rawResponse;
    }

    /// <summary>
    /// Event code
    /// </summary>
    public string Event { get; }

    #region Equals

    /// <summary>Indicates whether the current object is equal to another object of the same type.</summary>
    /// <returns>true if the current object is equal to the <paramref name="other"></paramref> parameter; otherwise, false.</returns>
    /// <param name="other">An object to compare with this object.</param>
    public bool Equals(LevelingEventWifiResponse other)
    {
      if (ReferenceEquals(null, other))
        return false;
      if (ReferenceEquals(this, other))
        return true;
      // Ordinal comparison; a null Event equals only another null Event.
      return String.Equals(Event, other.Event);
    }

    /// <summary>
    ///     Equality operator
    /// </summary>
    public override bool Equals(object obj)
    {
      if (ReferenceEquals(null, obj)) return false;
      if (ReferenceEquals(this, obj)) return true;
      // An exact type check keeps a subclass from ever being equal to this type.
      if (obj.GetType() != GetType()) return false;
      return Equals((LevelingEventWifiResponse)obj);
    }

    /// <summary>Serves as a hash function for a particular type.</summary>
    /// <returns>A hash code for the current <see cref="T:System.Object"></see>.</returns>
    public override int GetHashCode()
    {
      unchecked
      {
        var hashCode = base.GetHashCode();
        // A null Event hashes as 0, mixed in with the same 397 pattern as the other responses.
        hashCode = (hashCode * 397) ^ (Event != null ? Event.GetHashCode() : 0);
        return hashCode;
      }
    }
  }

  #endregion

}
