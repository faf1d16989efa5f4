/*
 * Carries a transmit string next to the raw answer. Equality and hash use only the transmit
 * string, with an exact runtime type match. The raw answer kept by the base plays no part.
 */
using System;
using System.Runtime.InteropServices;

namespace Alrinor.Sdk.Common.Public.Communication.Response.Response
{
  /// <summary>
  /// Transmit response model.
  /// </summary>
  [ComVisible(true)]
  public class TransmitYetiResponse : ResponseBase, IEquatable<TransmitYetiResponse>
  {
    /// <summary>Constructor.</summary>
    /// <param name="rawResponse">Raw response.</param>
    /// <param name="transmit">Transmit.</param>
    public TransmitYetiResponse(string rawResponse, string transmit) : base(rawResponse)
    {
      // Stored as passed, without trimming or a null check.
      Transmit = transmit;
    }

    /// <summary>
    /// Transmit.
    /// </summary>
    public string Transmit { get; }

    /// <inheritdoc/>
    public bool Equals(TransmitYetiResponse other)
    {
      if (other is null)
      {
        return false;
      }

      if (ReferenceEquals(this, other))
      {
        return true;
      }

      // Ordinal, null-safe comparison: two null transmit strings are equal.
      return string.Equals(Transmit, other.Transmit);
    }

    /// <inheritdoc/>
    public override bool Equals(object obj)
    {
      if (obj is null)
      {
        return false;
      }

      if (ReferenceEquals(this, obj))
      {
        return true;
      }

      // The exact type check keeps a subclass instance from equalling this type.
      return obj.GetType() == GetType() && Equals((TransmitYetiResponse)obj);
    }

    /// <inheritdoc/>
    public override int GetHashCode()
    {
      unchecked
      {
        // Uses only the transmit hash, matching Equals; null transmit adds 0.
        var hashCode = Transmit != null ? Transmit.GetHashCode() : 0;
        return hashCode;
      }
    }
  }
}
