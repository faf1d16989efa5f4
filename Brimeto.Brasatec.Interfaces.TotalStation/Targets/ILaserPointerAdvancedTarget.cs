namespace Brimeto.Brasatec.Interfaces.TotalStation.Targets
{
    public interface ILaserPointerAdvancedTarget : ITarget
    {
        Interfaces.TotalStation.Targets.LaserPointerOperationMode OperationMode { get; set; }
    }
}
