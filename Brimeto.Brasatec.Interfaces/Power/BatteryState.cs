namespace Brimeto.Brasatec.Interfaces.Power
{
    public enum BatteryState
    {
        Critical = 0,
        Low = 1,
        Normal = 2,
        Ok = 3,
        TooLow = 4,
        Unknown = 5,
    }
}
