namespace Brimeto.Brasatec.DriverCommon.Interfaces.Servo
{
  using System;
  using Brimeto.Brasatec;
  using Brimeto.Brasatec.Interfaces;
  using Brimeto.Brasatec.Interfaces.Servo;

  /// <summary>
  /// Horizontal angle parameter for a Turn To command.
  /// </summary>
  public class TurnToParameterHorizontalAngle : ITurnToParameterHorizontalAngle
  {
    /// <summary>
    /// Starts at zero and is stored as given, with no range check or normalisation, unlike the
    /// vertical angle setter.
    /// </summary>
    private double horizontalAngle = 0;

    /// <summary>
    /// Gets or sets horizontal angle.
    /// </summary>
    public virtual double HorizontalAngle
    { 
        get
        {
            return this.horizontalAngle;
        }

        set
        {
            this.horizontalAngle = value;
        }
    }

    /// <summary>
    /// Gets the type of parameter.
    /// </summary>
    public TurnToParameterType Type
    {
      // Fixed per class, so callers can tell this parameter from the vertical one without a type
      // test.
      get { return TurnToParameterType.HorizontalAngle; }
    }
  }
}
