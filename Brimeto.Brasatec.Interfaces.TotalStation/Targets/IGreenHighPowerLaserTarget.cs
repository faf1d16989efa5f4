namespace Brimeto.Brasatec.Interfaces.TotalStation.Targets
{
    public interface IGreenHighPowerLaserTarget : ITarget
    {
        double Distance { get; set; }

        Interfaces.TotalStation.Targets.GreenHighPowerLaserMode LaserMode { get; set; }

        Interfaces.TotalStation.Targets.GreenHighPowerLaserState State { get; }
    }
}
