/*
 * Carries a GPS timestamp and an integer GPS-to-UTC offset as separate values tagged GpsTime. The
 * constructor does not apply the offset to the time and stores both as given.
 */
using System;
using Brimeto.Brasatec.Interfaces.Gnss.Positioning;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Positioning
{
  public class GpsTimeObservation : IGpsTimeObservation
  {
    public GpsTimeObservation(DateTime time, int offset)
    {
      GpsTime = time;
      GpsUtcOffset = offset;
    }

    public ObservationType ObservationType
    {
      get { return ObservationType.GpsTime; }
    }

    public DateTime GpsTime { get; private set; }
    public int GpsUtcOffset { get; private set; }
  }
}
