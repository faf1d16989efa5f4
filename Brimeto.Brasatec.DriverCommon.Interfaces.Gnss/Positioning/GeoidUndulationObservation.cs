/*
 * Pairs a geoid undulation value with the name of the geoid model it belongs to, stores both
 * unchanged and tags the observation GeoidUndulation.
 */
using Brimeto.Brasatec.Interfaces.Gnss.Positioning;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Positioning
{
  public class GeoidUndulationObservation : IGeoidUndulationObservation
  {
    public GeoidUndulationObservation(double deviation, string geoidModel)
    {
      Deviation = deviation;
      GeoidModel = geoidModel;
    }

    public ObservationType ObservationType
    {
      get { return ObservationType.GeoidUndulation; }
    }

    public double Deviation { get; private set; }
    public string GeoidModel { get; private set; }
  }
}
