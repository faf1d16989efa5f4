using System;
using System.Runtime.InteropServices;
using Alrinor.Sdk.Common.Public.Enums;

namespace Alrinor.Sdk.Common.Public.Communication.Response.Response
{
  /// <summary>
  /// This event triggers measurement change in Yeti instruments
  /// Notification format @EVNT: [Event code]
  /// </summary>
  [ComVisible(true)]
  public class EventYetiResponse : ResponseBase, IEquatable<EventYetiResponse>
  {
    /// <summary>
    /// EventYetiResponse constructor
    /// </summary>
    /// <param name="rawResponse">Serial response string</param>
    /// <param name="event"> Event code</param>
    public EventYetiResponse(string rawResponse, string @event)
        : base(rawResponse)
    {
      // The event code is stored as passed, not parsed or checked.
      Event = @event;
    }

    /// <summary>
    /// Event code
    /// </summary>
    public string Event { get; }

    /// <summary>Indicates whether the current object is equal to another object of the same type.</summary>
    /// <returns>true if the current object is equal to the <paramref name="other"></paramref> parameter; otherwise, false.</returns>
    /// <param name="other">An object to compare with this object.</param>
    public bool Equals(EventYetiResponse other)
    {
      if (ReferenceEquals(null, other))
        return false;
      if (ReferenceEquals(this, other))
        return true;
      // Equality is ordinal, so codes that differ only in case are not equal; RawResponse is not
      // compared.
      return string.Equals(Event, other.Event);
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
      return Equals((EventYetiResponse) obj);
    }

    /// <summary>Serves as a hash function for a particular type.</summary>
    /// <returns>A hash code for the current <see cref="T:System.Object"></see>. </returns>
    public override int GetHashCode()
    {
      unchecked
      {
        // A null Event hashes as 0.
        var hashCode = Event != null ? Event.GetHashCode() : 0;
        return hashCode;
      }
    }
  }
}
