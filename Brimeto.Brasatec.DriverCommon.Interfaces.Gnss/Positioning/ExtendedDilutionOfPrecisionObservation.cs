/*
 * Adds geometric and time dilution to the three base values by passing hdop, vdop and pdop to the
 * base constructor and setting the other two here.
 */
using Brimeto.Brasatec.Interfaces.Gnss.Positioning;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Positioning
{
  public class ExtendedDilutionOfPrecisionObservation : DilutionOfPrecisionObservation, IExtendedDilutionOfPrecisionObservation
  {
    /// <summary>
    /// The constructor takes gdop before tdop, so callers must pass the arguments in that order.
    /// </summary>
    public ExtendedDilutionOfPrecisionObservation(double hdop, double vdop, double pdop, double gdop, double tdop) : base(hdop, vdop, pdop)
    {
        TDOP = tdop;
        GDOP = gdop;
    }

    /// <summary>
    /// Overriding the type means a container keyed on ObservationType treats this as a different
    /// kind from a plain DilutionOfPrecision observation.
    /// </summary>
    public override ObservationType ObservationType
    {
        get { return ObservationType.ExtendedDilutionOfPrecision; }
    }

    public double TDOP { get; private set; }
    public double GDOP { get; private set; }
  }
}
