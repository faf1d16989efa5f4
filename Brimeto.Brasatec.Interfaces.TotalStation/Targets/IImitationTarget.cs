namespace Brimeto.Brasatec.Interfaces.TotalStation.Targets
{
    public interface IImitationTarget : ITarget
    {
    }
}
