namespace Brimeto.Brasatec.Interfaces.TotalStation.Targets
{
    public interface IPrismLongRangeTarget : IPrismTarget, ITarget
    {
    }
}
