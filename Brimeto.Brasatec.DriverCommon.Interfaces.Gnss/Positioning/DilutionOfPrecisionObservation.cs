/*
 * Holds the horizontal, vertical and position dilution-of-precision values for one fix as an
 * observation whose values are set once in the constructor and tagged DilutionOfPrecision.
 */
using Brimeto.Brasatec.Interfaces.Gnss.Positioning;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Positioning
{
  public class DilutionOfPrecisionObservation : IDilutionOfPrecisionObservation
  {
    public DilutionOfPrecisionObservation(double hdop, double vdop, double pdop)
    {
      HDOP = hdop;
      VDOP = vdop;
      PDOP = pdop;
    }

    /// <summary>
    /// Virtual so the extended subclass can report its own type while reusing these three values.
    /// </summary>
    public virtual ObservationType ObservationType
    {
      get { return ObservationType.DilutionOfPrecision; }
    }

    public double HDOP { get; private set; }
    public double VDOP { get; private set; }
    public double PDOP { get; private set; }
  }
}
