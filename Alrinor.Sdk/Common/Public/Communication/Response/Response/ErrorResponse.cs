using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;

namespace Alrinor.Sdk.Common.Public.Communication.Response.Response
{
  /// <summary>
  /// An Error response contains an error detail and set error code
  /// </summary>
  [ComVisible(true)]
  public class ErrorResponse : ResponseBase, IEquatable<ErrorResponse>
  {
    /// <summary>
    /// Constructor
    /// </summary>
    /// <param name="rawResponse">Serial response string</param>
    /// <param name="errorCode">Error code</param>
    /// <param name="errorDescription">Error description of contained error code</param>
    public ErrorResponse(string rawResponse, string errorCode, string errorDescription)
        : base(rawResponse)
    {
      // Both strings are stored as passed and may be null.
      ErrorCode = errorCode;
      ErrorDescription = errorDescription;
    }

    #region Public Properties

    /// <summary>
    /// Contains returned Error Code
    /// </summary>
    public string ErrorCode { get; }

    /// <summary>
    /// Contains detail about returned error code causa
    /// </summary>
    public string ErrorDescription { get; }

    #endregion

    #region Equals

    /// <summary>Indicates whether the current object is equal to another object of the same type.</summary>
    /// <returns>true if the current object is equal to the <paramref name="other"></paramref> parameter; otherwise, false.</returns>
    /// <param name="other">An object to compare with this object.</param>
    public bool Equals(ErrorResponse other)
    {
      if (ReferenceEquals(null, other))
        return false;
      if (ReferenceEquals(this, other))
        return true;
      // The == operator on strings compares by ordinal value and treats null as equal to null.
      // RawResponse is not compared.
      return ErrorCode == other.ErrorCode && ErrorDescription == other.ErrorDescription;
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
      return Equals((ErrorResponse) obj);
    }

    /// <summary>Serves as a hash function for a particular type. </summary>
    /// <returns>A hash code for the current <see cref="T:System.Object"></see>.</returns>
    public override int GetHashCode()
    {
      unchecked
      {
        // This uses a different seed-and-multiply pattern from the 397 xor used elsewhere. Hash
        // values from different response types are never meant to be compared.
        var hashCode = 759510305;
        // The default comparer returns 0 for a null string instead of throwing.
        hashCode = hashCode*(-1521134295) + EqualityComparer<string>.Default.GetHashCode(ErrorCode);
        hashCode = hashCode*(-1521134295) + EqualityComparer<string>.Default.GetHashCode(ErrorDescription);
        return hashCode;
      }
    }

    #endregion
  }
}
