namespace Brimeto.Brasatec.Interfaces.TotalStation.TargetAiming
{
    public enum KnobSpeedMode
    {
        ConstantSpeed = 0,
        Normal = 1,
    }
}
