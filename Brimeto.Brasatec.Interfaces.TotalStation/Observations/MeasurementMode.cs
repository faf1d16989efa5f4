namespace Brimeto.Brasatec.Interfaces.TotalStation.Observations
{
    public enum MeasurementMode
    {
        Coarse = 0,
        Fast = 1,
        Fine = 2,
        Normal = 3,
        Precise = 4,
    }
}
