/*
 * Maps five PositionRate values (1, 5, 10, 20 and 50 Hz) to their native proxy counterparts
 * through the MappingTable base, one Add per rate in Fill.
 */
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;
using Brimeto.Brasatec.Interfaces.Gnss;

namespace App.Gnss
{
    class PositionRateMap : MappingTable<PositionRateMap, PositionRate, PositionRateProxy>
  {
    protected override void Fill()
    {
      Add(PositionRate.OneHz, PositionRateProxy.PositionRate_OneHz);
      Add(PositionRate.FiveHz, PositionRateProxy.PositionRate_FiveHz);
      Add(PositionRate.TenHz, PositionRateProxy.PositionRate_TenHz);
      Add(PositionRate.TwentyHz, PositionRateProxy.PositionRate_TwentyHz);
      Add(PositionRate.FiftyHz, PositionRateProxy.PositionRate_FiftyHz);
    }
  }
}
