using Brimeto.Brasatec.DriverCommon.Interfaces.Power;
using Brimeto.Brasatec.Interfaces.Power;
using Xunit;

namespace CsTests.DriverCommon
{
    public class DriverCommonTests
    {
        // Power sources

        [Fact]
        public void ABatteryReadThroughItsBaseClassReportsItsOwnPowerSourceType()
        {
            BatteryPowerSource internalBattery = new InternalBattery("Internal", 80, BatteryChargingState.Discharging, BatteryState.Normal);
            BatteryPowerSource radioBattery = new RadioBattery("Radio", 80, BatteryChargingState.Discharging, BatteryState.Normal);
            BatteryPowerSource baseBattery = new GnssBaseBattery("Base", 80, BatteryChargingState.Discharging, BatteryState.Normal);

            Assert.Equal(PowerSourceType.Internal, internalBattery.PowerSourceType);
            Assert.Equal(PowerSourceType.Radio, radioBattery.PowerSourceType);
            Assert.Equal(PowerSourceType.GnssBase, baseBattery.PowerSourceType);
        }
    }
}
