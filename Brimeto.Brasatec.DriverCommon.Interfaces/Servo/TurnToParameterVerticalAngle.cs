namespace Brimeto.Brasatec.DriverCommon.Interfaces.Servo
{
  using System;
  using Brimeto.Brasatec;
  using Brimeto.Brasatec.Interfaces;
  using Brimeto.Brasatec.Interfaces.Servo;

  /// <summary>
  /// Respresents a Turn To Vertical Angle parameter.
  /// </summary>
  public class TurnToParameterVerticalAngle : ITurnToParameterVerticalAngle
  {
    /// <summary>
    /// Starts at zero without passing the limit check, so a new instance can hold an angle outside
    /// the limits until the setter is used.
    /// </summary>
    private double verticalAngle = 0;

    /// <summary>
    /// Initializes a new instance of the <see cref="TurnToParameterVerticalAngle" /> class.
    /// </summary>
    /// <param name="minLimitVerticalAngle">Minimum vertical angle of Face 1.</param>
    /// <param name="maxLimitVerticalAngle">Maximum vertical angle of Face 1.</param>
    /// <param name="minLimitVerticalAngleF2">Minimum vertical angle of Face 2.</param>
    /// <param name="maxLimitVerticalAngleF2">Maximum vertical angle of Face 2.</param>
    public TurnToParameterVerticalAngle(
        double minLimitVerticalAngle,
        double maxLimitVerticalAngle,
        double minLimitVerticalAngleF2,
        double maxLimitVerticalAngleF2)
    {
      // The limits are stored as given, with no check that min is below max; they can only be set
      // here, so they hold for the life of the instance.
      this.MinLimitVerticalAngle = minLimitVerticalAngle;
      this.MaxLimitVerticalAngle = maxLimitVerticalAngle;

      this.MinLimitVerticalAngleF2 = minLimitVerticalAngleF2;
      this.MaxLimitVerticalAngleF2 = maxLimitVerticalAngleF2;
    }

    /// <summary>
    /// Gets the type of parameter.
    /// </summary>
    public TurnToParameterType Type
    {
      get { return TurnToParameterType.VerticalAngle; }
    }

    /// <summary>
    /// Gets or sets the vertial angle
    /// </summary>
    public virtual double VerticalAngle
    {
      get 
      { 
          return this.verticalAngle; 
      }

      set 
      {
        // The value must fall in the Face 1 range or the Face 2 range, as judged by
        // SphericalAngles; the message speaks of a normalized angle, so any normalising is left to
        // that check.
        if (!SphericalAngles.InsideVerticalAngleLimits(
            value, 
            this.MinLimitVerticalAngle,
            this.MaxLimitVerticalAngle,
            this.MinLimitVerticalAngleF2,
            this.MaxLimitVerticalAngleF2))
        {
          // On failure the stored angle is left unchanged, and the message lists both ranges so
          // the caller can see which faces were allowed.
          throw new ArgumentOutOfRangeException(
                                     "value",
                                     string.Format(
                                       "Normalized vertical angle must be between {0} and {1} or {2} and {3}",
                                       this.MinLimitVerticalAngle,
                                       this.MaxLimitVerticalAngle,
                                       this.MinLimitVerticalAngleF2,
                                       this.MaxLimitVerticalAngleF2)
                                     );
        }

        this.verticalAngle = value; 
      }
    }

    /// <summary>
    /// Gets or sets the minimum vertical angle allowed by Face 1.
    /// </summary>
    public double MinLimitVerticalAngle { get; private set; }

    /// <summary>
    /// Gets or sets the maximum vertical angle allowed by Face 1.
    /// </summary>
    public double MaxLimitVerticalAngle { get; private set; }

    /// <summary>
    /// Gets or sets the minimum vertical angle allowed by Face 2.
    /// </summary>
    public double MinLimitVerticalAngleF2 { get; private set; }

    /// <summary>
    /// Gets or sets the maximum vertical angle allowed by Face 2.
    /// </summary>
    public double MaxLimitVerticalAngleF2 { get; private set; }
  }
}
