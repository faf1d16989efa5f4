using System;
using System.Runtime.InteropServices;

namespace Alrinor.Sdk.Common.Public.Communication.Response.Response
{
  /// <summary>
  /// Orientation of a Yeti device as the four quaternion components in the order the device sends
  /// them, with its time stamp word.
  /// </summary>
  [ComVisible(true)]
  public class QuaternionYetiResponse : ResponseBase, IEquatable<QuaternionYetiResponse>
  {
    public QuaternionYetiResponse(string rawResponse, float q0, float q1, float q2, float q3, short timeStampAndFlags)
        : base(rawResponse)
    {
      Q0 = q0;
      Q1 = q1;
      Q2 = q2;
      Q3 = q3;
      TimeStampAndFlags = timeStampAndFlags;
    }

    public float Q0 { get; }

    public float Q1 { get; }

    public float Q2 { get; }

    public float Q3 { get; }

    public short TimeStampAndFlags { get; }

    public bool Equals(QuaternionYetiResponse other)
    {
      if (ReferenceEquals(null, other)) return false;
      if (ReferenceEquals(this, other)) return true;
      return Q0.Equals(other.Q0) && Q1.Equals(other.Q1) && Q2.Equals(other.Q2) && Q3.Equals(other.Q3) && TimeStampAndFlags == other.TimeStampAndFlags;
    }

    public override bool Equals(object obj)
    {
      if (ReferenceEquals(null, obj)) return false;
      if (ReferenceEquals(this, obj)) return true;
      if (obj.GetType() != GetType()) return false;
      return Equals((QuaternionYetiResponse) obj);
    }

    public override int GetHashCode()
    {
      unchecked
      {
        var hashCode = Q0.GetHashCode();
        hashCode = (hashCode*397) ^ Q1.GetHashCode();
        hashCode = (hashCode*397) ^ Q2.GetHashCode();
        hashCode = (hashCode*397) ^ Q3.GetHashCode();
        hashCode = (hashCode*397) ^ TimeStampAndFlags.GetHashCode();
        return hashCode;
      }
    }
  }
}
