namespace Brimeto.Brasatec.Interfaces.TotalStation.TargetAiming
{
    public enum TargetAimingParameterType
    {
        KnobSpeed = 0,
        LostTargetFollowTime = 1,
    }
}
