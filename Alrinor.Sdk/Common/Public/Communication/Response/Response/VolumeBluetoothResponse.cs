using System;
using System.Runtime.InteropServices;
using Alrinor.Sdk.Common.Public.Communication.Response.Measure;

namespace Alrinor.Sdk.Common.Public.Communication.Response.Response
{
  /// <summary>
  /// Measurement response model.
  /// </summary>
  [ComVisible(true)]
  public class VolumeBluetoothResponse : ResponseBase, IEquatable<VolumeBluetoothResponse>, IMeasureBluetoothResponse
  {
    /// <summary>
    /// Constructor.
    /// </summary>
    /// <param name="rawResponse">Raw response.</param>
    /// <param name="volume">Volume.</param>
    public VolumeBluetoothResponse(string rawResponse, MeasuredVolumeValue volume) : base(rawResponse)
    {
      // May be null; equality and hashing both handle a null volume.
      Volume = volume;
    }


    /// <summary>
    /// Volume.
    /// </summary>
    public MeasuredVolumeValue Volume { get; }

    /// <inheritdoc/>
    public bool Equals(VolumeBluetoothResponse other)
    {
      if (other is null)
      {
        return false;
      }

      if (ReferenceEquals(this, other))
      {
        return true;
      }

      // Compares only the volumes, within the 0.001 tolerance of MeasuredValueBase. The raw answer
      // is ignored.
      return Equals(Volume, other.Volume);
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
      return obj.GetType() == GetType() && Equals((VolumeBluetoothResponse)obj);
    }

    /// <inheritdoc/>
    public override int GetHashCode()
    {
      unchecked
      {
        // Uses only the volume's hash, as Equals ignores the raw answer; a null volume gives 0.
        return Volume != null ? Volume.GetHashCode() : 0;
      }
    }
  }
}
