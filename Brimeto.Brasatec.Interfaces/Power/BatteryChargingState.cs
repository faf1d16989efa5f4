namespace Brimeto.Brasatec.Interfaces.Power
{
    public enum BatteryChargingState
    {
        Charging = 0,
        Discharging = 1,
        NotCharging = 2,
        NotSupported = 3,
    }
}
