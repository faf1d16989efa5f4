namespace Brimeto.Brasatec.Interfaces.Power
{
    public enum ExternalPowerState
    {
        Connected = 0,
        Critical = 1,
        Ok = 2,
        Unknown = 3,
    }
}
