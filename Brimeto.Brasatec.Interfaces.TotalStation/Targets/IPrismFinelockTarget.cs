namespace Brimeto.Brasatec.Interfaces.TotalStation.Targets
{
    public interface IPrismFinelockTarget : IPrismTarget, ITarget
    {
    }
}
