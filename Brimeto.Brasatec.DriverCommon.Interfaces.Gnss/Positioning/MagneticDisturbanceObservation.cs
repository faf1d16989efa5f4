/*
 * Stores disturbance values for magnetic direction and magnetic strength as an observation of type
 * MagneticDisturbance, set once in the constructor.
 */
using Brimeto.Brasatec.Interfaces.Gnss.Positioning;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Positioning
{
  public class MagneticDisturbanceObservation : IMagneticDisturbanceObservation
  {
    /// <summary>
    /// Direction comes first in the parameter list, while the body assigns strength first. The two
    /// assignments are independent, so their order has no effect.
    /// </summary>
    public MagneticDisturbanceObservation(double magneticDirectionDisturbance, double magneticStrengthDisturbance)
    {
      MagneticStrengthDisturbance = magneticStrengthDisturbance;
      MagneticDirectionDisturbance = magneticDirectionDisturbance;
    }

    public ObservationType ObservationType
    {
      get { return ObservationType.MagneticDisturbance; }
    }

    public double MagneticDirectionDisturbance { get; private set; }
    public double MagneticStrengthDisturbance { get; private set; }
  }
}
