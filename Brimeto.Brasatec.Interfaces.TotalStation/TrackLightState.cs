namespace Brimeto.Brasatec.Interfaces.TotalStation
{
    public enum TrackLightState
    {
        Disabled = 0,
        Enabled = 1,

        // Other spellings callers use; each has the value of the member it stands for.
        off = Disabled,
        on = Enabled,
    }
}
