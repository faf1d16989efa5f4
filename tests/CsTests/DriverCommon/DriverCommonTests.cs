using System.Linq;
using Brimeto.Brasatec.DriverCommon.Interfaces.Power;
using Brimeto.Brasatec.DriverCommon.Interfaces.WifiConfiguration;
using Brimeto.Brasatec.Interfaces.Power;
using Brimeto.Brasatec.Interfaces.WifiConfiguration;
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

        // Wifi channels

        [Fact]
        public void Channel36IsMappedAndListedAsTheFirst5GhzChannel()
        {
            Assert.Equal(Channel.Channel36, ChannelHelper.Map(36));
            Assert.Equal(Channel.Channel36, ChannelHelper.FiveGhz().First());
            Assert.Equal(35, ChannelHelper.All().Count());
            Assert.Contains(Channel.Channel36, ChannelHelper.All());
        }
    }
}
