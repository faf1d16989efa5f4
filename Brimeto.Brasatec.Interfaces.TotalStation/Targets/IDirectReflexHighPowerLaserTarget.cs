namespace Brimeto.Brasatec.Interfaces.TotalStation.Targets
{
    public interface IDirectReflexHighPowerLaserTarget : IDirectReflexTarget, ITarget
    {
        double LaserOffset { get; }
    }
}
