namespace Brimeto.Brasatec.Interfaces.TotalStation.Targets
{
    public interface ITarget
    {
        Interfaces.TotalStation.Targets.TargetType TargetType { get; }
    }
}
