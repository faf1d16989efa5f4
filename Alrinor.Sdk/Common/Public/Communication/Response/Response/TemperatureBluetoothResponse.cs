/*
 * Pairs the raw answer with a parsed TemperatureValue. Equality and hash use only the temperature
 * and ignore the raw answer kept by the base. Two responses with different raw text but equal
 * readings are therefore equal.
 */
using System;
using System.Runtime.InteropServices;
using Alrinor.Sdk.Common.Public.Communication.Response.Measure;

namespace Alrinor.Sdk.Common.Public.Communication.Response.Response
{
  /// <summary>
  /// Temperature response model.
  /// </summary>
  [ComVisible(true)]
  public class TemperatureBluetoothResponse : ResponseBase,IEquatable<TemperatureBluetoothResponse>
  {
    /// <summary>Constructor.</summary>
    /// <param name="rawResponse">Raw response.</param>
    /// <param name="temperature">Temperature.</param>
    public TemperatureBluetoothResponse(string rawResponse, TemperatureValue temperature) : base(rawResponse)
    {
      // Stored without a null check; Equals and GetHashCode handle a null temperature.
      Temperature = temperature;
    }

    /// <summary>
    /// Temperature.
    /// </summary>
    public TemperatureValue Temperature { get; }

    /// <inheritdoc/>
    public bool Equals(TemperatureBluetoothResponse other)
    {
      if (other is null)
      {
        return false;
      }

      if (ReferenceEquals(this, other))
      {
        return true;
      }

      // Static object.Equals returns true for two nulls and false for one null. Otherwise it calls
      // TemperatureValue's Equals override, which needs an exact match.
      return Equals(Temperature, other.Temperature);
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

      return obj.GetType() == GetType() && Equals((TemperatureBluetoothResponse)obj);
    }

    /// <inheritdoc/>
    public override int GetHashCode()
    {
      unchecked
      {
        // Uses only the temperature, matching Equals. A null temperature gives 0.
        return Temperature != null ? Temperature.GetHashCode() : 0;
      }

    }

  }
}
