namespace Brimeto.Brasatec.Interfaces.TotalStation.Targets
{
    public enum GreenHighPowerLaserMode
    {
    }
}
