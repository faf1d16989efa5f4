namespace Brimeto.Brasatec.Interfaces.TotalStation.Observations
{
    public enum TrackingMode
    {
        Accurate = 0,
        Aggressive = 1,
        Auto = 2,
        Default = 3,
        Fast = 4,
        Slow = 5,
    }
}
