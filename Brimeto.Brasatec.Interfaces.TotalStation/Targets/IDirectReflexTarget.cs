namespace Brimeto.Brasatec.Interfaces.TotalStation.Targets
{
    public interface IDirectReflexTarget : ITarget
    {
        bool IsLaserSupported { get; }

        bool UseLaserPointer { get; set; }
    }
}
