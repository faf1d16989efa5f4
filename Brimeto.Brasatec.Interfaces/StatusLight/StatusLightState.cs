namespace Brimeto.Brasatec.Interfaces.StatusLight
{
    public enum StatusLightState
    {
        Blue = 0,
        Fast = 1,
        FastIfLocked = 2,
        Green = 3,
        Off = 4,
        On = 5,
        OnBlinking = 6,
        OnIfLocked = 7,
        OnIfUnLocked = 8,
        OnSolid = 9,
        Red = 10,
        Slow = 11,
    }
}
