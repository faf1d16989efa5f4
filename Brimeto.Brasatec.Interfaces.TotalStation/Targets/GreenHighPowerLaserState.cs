namespace Brimeto.Brasatec.Interfaces.TotalStation.Targets
{
    public enum GreenHighPowerLaserState
    {
        Ok = 0,
        Overheat = 1,
        OverheatShutdown = 2,
        Service = 3,
    }
}
