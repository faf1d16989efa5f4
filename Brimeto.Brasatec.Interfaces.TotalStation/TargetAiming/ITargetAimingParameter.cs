namespace Brimeto.Brasatec.Interfaces.TotalStation.TargetAiming
{
    public interface ITargetAimingParameter
    {
        TargetAimingParameterType Type { get; }
    }
}
