using System;
using System.Runtime.InteropServices;

namespace Alrinor.Sdk.Common.Public.Communication.Response.Response
{
  /// <summary>
  /// Temperature response model.
  /// </summary>
  [ComVisible(true)]
  public class TemperatureWifiResponse : ResponseBase,IEquatable<TemperatureWifiResponse>
  {
    /// <summary>Constructor.</summary>
    /// <param name="rawResponse">Raw response.</param>
    /// <param name="bleTemp">BLE temp.</param>
    /// <param name="edmTemp">Laser temp.</param>
    /// <param name="hzTemp">Hz temp.</param>
    /// <param name="vTemp">V temp.</param>
    public TemperatureWifiResponse(string rawResponse, float? bleTemp, float? edmTemp, float? hzTemp, float? vTemp) : base(rawResponse)
    {
      // Each reading is nullable; null stands for a value the answer did not carry.
      BleTemp = bleTemp;
      EdmTemp = edmTemp;
      HzTemp = hzTemp;
      VTemp = vTemp;
    }

    /// <summary>
    /// BLE temperature.
    /// </summary>
    public float? BleTemp { get; }

    /// <summary>
    /// Laser temperature.
    /// </summary>
    public float? EdmTemp { get; }

    /// <summary>
    /// Hz temperature.
    /// </summary>
    public float? HzTemp { get; }

    /// <summary>
    /// V temperature.
    /// </summary>
    public float? VTemp { get; }

    /// <inheritdoc/>
    public bool Equals(TemperatureWifiResponse other)
    {
      if (other is null)
      {
        return false;
      }

      if (ReferenceEquals(this, other))
      {
        return true;
      }

      // Nullable equality: two nulls match, and null never matches a value. The raw answer is not
      // compared.
      return BleTemp.Equals(other.BleTemp) && EdmTemp.Equals(other.EdmTemp) && HzTemp.Equals(other.HzTemp) && VTemp.Equals(other.VTemp);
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

      // Requires the exact runtime type before the typed comparison.
      return obj.GetType() == GetType() && Equals((TemperatureWifiResponse)obj);
    }

    /// <inheritdoc/>
    public override int GetHashCode()
    {
      unchecked
      {
        // Starts from zero. Each step multiplies by 397, wrapping under
        // unchecked, then XORs the next reading; a null reading hashes to 0.
        var hashCode = BleTemp.GetHashCode();
        hashCode = (hashCode * 397) ^ EdmTemp.GetHashCode();
        hashCode = (hashCode * 397) ^ HzTemp.GetHashCode();
        hashCode = (hashCode * 397) ^ VTemp.GetHashCode();
        return hashCode;
      }
    }
  }
}
