namespace Brimeto.Brasatec.Interfaces.TotalStation.Targets
{
    public interface IPrismFinelockLongRangeTarget : IPrismTarget, ITarget
    {
    }
}
