namespace Brimeto.Brasatec.Interfaces.TotalStation.Targets
{
    public enum TargetState
    {
        Invalid = 0,
        Locked = 1,
        None = 2,
        Ok = 3,
        Prism = 4,
        Unlocked = 5,
        Valid = 6,
        Visible = 7,
    }
}
