using System;
using System.Runtime.InteropServices;

namespace Alrinor.Sdk.Common.Public.Communication.Response.Response
{
  /// <summary>
  /// Point-to-point orientation of a Yeti device: pitch and roll in degrees, with its status and
  /// time stamp words.
  /// </summary>
  [ComVisible(true)]
  public class P2PYetiResponse : ResponseBase, IEquatable<P2PYetiResponse>
  {
    public P2PYetiResponse(string rawResponse, float pitch, float roll, short status, short timeStampAndFlags)
        : base(rawResponse)
    {
      Pitch = pitch;
      Roll = roll;
      Status = status;
      TimeStampAndFlags = timeStampAndFlags;
    }

    public float Pitch { get; }

    public float Roll { get; }

    public short Status { get; }

    public short TimeStampAndFlags { get; }

    public bool Equals(P2PYetiResponse other)
    {
      if (ReferenceEquals(null, other)) return false;
      if (ReferenceEquals(this, other)) return true;
      return Pitch.Equals(other.Pitch) && Roll.Equals(other.Roll) && Status == other.Status && TimeStampAndFlags == other.TimeStampAndFlags;
    }

    public override bool Equals(object obj)
    {
      if (ReferenceEquals(null, obj)) return false;
      if (ReferenceEquals(this, obj)) return true;
      if (obj.GetType() != GetType()) return false;
      return Equals((P2PYetiResponse) obj);
    }

    public override int GetHashCode()
    {
      unchecked
      {
        var hashCode = Pitch.GetHashCode();
        hashCode = (hashCode*397) ^ Roll.GetHashCode();
        hashCode = (hashCode*397) ^ Status.GetHashCode();
        hashCode = (hashCode*397) ^ TimeStampAndFlags.GetHashCode();
        return hashCode;
      }
    }
  }
}
