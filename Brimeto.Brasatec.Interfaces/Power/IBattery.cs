using System;

namespace Brimeto.Brasatec.Interfaces.Power
{
    public interface IBattery : IPowerSource
    {
        BatteryChargingState ChargingState { get; set; }

        int Level { get; set; }

        string Name { get; }

        PowerSourceType PowerSourceType { get; }

        BatteryState State { get; set; }
    }
}
