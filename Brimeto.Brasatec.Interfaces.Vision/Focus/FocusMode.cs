namespace Brimeto.Brasatec.Interfaces.Vision.Focus
{
    public enum FocusMode
    {
        Auto = 0,
        AutoSensitivityHigh = 1,
        AutoSensitivityLow = 2,
        AutoSensitivityMedium = 3,
        AutoSensitivitySuperHigh = 4,
        Manual = 5,
        Nofocus = 6,
        Off = 7,
        OneShot = 8,
    }
}
