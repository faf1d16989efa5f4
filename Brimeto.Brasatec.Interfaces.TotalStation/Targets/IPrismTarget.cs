namespace Brimeto.Brasatec.Interfaces.TotalStation.Targets
{
    public interface IPrismTarget : ITarget
    {
    }
}
