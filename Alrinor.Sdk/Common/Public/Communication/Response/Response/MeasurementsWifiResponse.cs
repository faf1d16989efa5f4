using System;
using System.Runtime.InteropServices;
using Alrinor.Sdk.Common.Public.Communication.Response.Measure;
using Alrinor.Sdk.Common.Public.Enums;

namespace Alrinor.Sdk.Common.Public.Communication.Response.Response
{
  /// <summary>
  /// Contains the measured distance and angles.
  /// Measured angles (Hz, V) and distance (cm).
  /// Measurement with zenith angle be considered or not.
  /// </summary>
  [ComVisible(true)]
  public class MeasurementsWifiResponse : ResponseBase, IEquatable<MeasurementsWifiResponse>
  {
    /// <summary>
    /// Constructor
    /// </summary>
    /// <param name="rawResponse">Serial response string</param>
    /// <param name="horizontal">Angle Horizontal</param>
    /// <param name="vertical">Angle Vertical</param>
    /// <param name="horizontalNotCorrected">Horizontal angle Not Corrected</param>
    /// <param name="verticalNotCorrected">Vertical angle Not Corrected</param>
    /// <param name="distance">Distance</param>
    /// <param name="state">Measurement status</param>
    /// <param name="ihz">Angle Horizontal with fine increment </param>
    /// <param name="len">Distance with fine increment </param>
    /// <param name="cross">Cross hair value</param>
    /// <param name="event">Event</param>
    /// <param name="image">Image file name (raw)</param>
    /// <param name="xCh">Cross hair distance in x-direction (pixels)</param>
    /// <param name="yCh">Cross hair distance in y-direction (pixels)</param>
    public MeasurementsWifiResponse(
      string rawResponse,
      MeasuredAngleValue horizontal,
      MeasuredAngleValue vertical,
      MeasuredAngleValue horizontalNotCorrected,
      MeasuredAngleValue verticalNotCorrected,
      MeasuredValueBase distance,
      MeasurementStatusEnum state,
      float? ihz,
      float? len,
      float? cross,
      string @event, string image, short? xCh, short? yCh)
        : base(rawResponse)
    {
      // Every value is stored as passed, with no check. Any angle or the distance may be null, and
      // the nullable numbers may have no value.
      Horizontal = horizontal;
      Vertical = vertical;
      HorizontalNotCorrected = horizontalNotCorrected;
      VerticalNotCorrected = verticalNotCorrected;
      State = state;
      Ihz = ihz;
      Len = len;
      Cross = cross;
      Event = @event;
      Image = image;
      XCh = xCh;
      YCh = yCh;
      // Distance is typed as the base class MeasuredValueBase, not a length, so its equality
      // depends on the runtime type of the value.
      Distance = distance;
    }

    #region Public Properties

    /// <summary>
    /// A horizontal angle ( direction ) with resolution of up to 4 digits after the decimal point
    /// </summary>
    public MeasuredAngleValue Horizontal { get; }

    /// <summary>
    /// A vertical angle ( zenith, height, camera clinometer, gradient )
    /// </summary>
    public MeasuredAngleValue Vertical { get; }

    /// <summary>
    /// Horizontal angle Not Corrected is a angle with resolution of up to 4 digits after the decimal point
    /// </summary>
    public MeasuredAngleValue HorizontalNotCorrected { get; }

    /// <summary>
    /// Vertical angle Not Corrected ( zenith, height, camera clinometer, gradient )
    /// </summary>
    public MeasuredAngleValue VerticalNotCorrected { get; }

    /// <summary>
    /// Distance between the zero point (center of the instrument) to a point. Unit is m with resolution of up to 5 digits after the decimal point
    /// </summary>
    public MeasuredValueBase Distance { get; }

    /// <summary>
    /// State of the measurement
    /// 0 -> distance measurement failed
    /// 1 -> distance measurement successful
    /// 11 -> if approx. type measurement is enabled 
    ///       otherwise distance measurement successful
    /// 128 -> no distance measurement
    /// </summary>
    public MeasurementStatusEnum State { get; }

    /// <summary>
    /// Horizontal angle, with fine increment  ( direction )
    /// </summary>
    public float? Ihz { get; }

    /// <summary>
    /// Length with fine increment 
    /// </summary>
    public float? Len { get; }

    /// <summary>
    /// Cross hair value
    /// </summary>
    public float? Cross { get; }

    /// <summary>
    /// Cross hair distance in x-direction (pixels)
    /// </summary>
    public short? XCh { get; }

    /// <summary>
    /// Cross hair distance in y-direction (pixels)
    /// </summary>
    public short? YCh { get; }

    /// <summary>
    /// Event code
    /// </summary>
    public string Event { get; }

    /// <summary>
    /// Image file name
    /// </summary>
    public string Image { get; }

    #endregion

    #region Equals

    /// <summary>Indicates whether the current object is equal to another object of the same type.</summary>
    /// <returns>true if the current object is equal to the <paramref name="other"></paramref> parameter; otherwise, false.</returns>
    /// <param name="other">An object to compare with this object.</param>
    public bool Equals(MeasurementsWifiResponse other)
    {
      if (ReferenceEquals(null, other))
        return false;
      if (ReferenceEquals(this, other))
        return true;
      // Every field takes part except RawResponse. Nullable floats use Equals, so NaN matches NaN,
      // and the strings use ordinal comparison.
      return Equals(Horizontal, other.Horizontal) && Equals(Vertical, other.Vertical) &&
             Equals(HorizontalNotCorrected, other.HorizontalNotCorrected) &&
             Equals(VerticalNotCorrected, other.VerticalNotCorrected) && Equals(Distance, other.Distance) &&
             State == other.State && Ihz.Equals(other.Ihz) && Len.Equals(other.Len) && Cross.Equals(other.Cross) &&
             XCh == other.XCh && YCh == other.YCh && string.Equals(Event, other.Event) && string.Equals(Image, other.Image);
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
      return Equals((MeasurementsWifiResponse) obj);
    }

    /// <summary>Serves as a hash function for a particular type. </summary>
    /// <returns>A hash code for the current <see cref="T:System.Object"></see>.</returns>
    public override int GetHashCode()
    {
      unchecked
      {
        var hashCode = Horizontal != null ? Horizontal.GetHashCode() : 0;
        hashCode = (hashCode*397) ^ (Vertical != null ? Vertical.GetHashCode() : 0);
        hashCode = (hashCode*397) ^ (HorizontalNotCorrected != null ? HorizontalNotCorrected.GetHashCode() : 0);
        hashCode = (hashCode*397) ^ (VerticalNotCorrected != null ? VerticalNotCorrected.GetHashCode() : 0);
        hashCode = (hashCode*397) ^ (Distance != null ? Distance.GetHashCode() : 0);
        // The status enum is mixed in by its integer value, for example 128 for no distance
        // measurement.
        hashCode = (hashCode*397) ^ (int) State;
        // A nullable with no value hashes as 0, so these steps always run.
        hashCode = (hashCode*397) ^ Ihz.GetHashCode();
        hashCode = (hashCode*397) ^ Len.GetHashCode();
        hashCode = (hashCode*397) ^ Cross.GetHashCode();
        hashCode = (hashCode*397) ^ XCh.GetHashCode();
        hashCode = (hashCode*397) ^ YCh.GetHashCode();
        hashCode = (hashCode*397) ^ (Event != null ? Event.GetHashCode() : 0);
        // The order of the steps is fixed: reordering them changes every hash value.
        hashCode = (hashCode*397) ^ (Image != null ? Image.GetHashCode() : 0);
        return hashCode;
      }
    }

    #endregion
  }
}
