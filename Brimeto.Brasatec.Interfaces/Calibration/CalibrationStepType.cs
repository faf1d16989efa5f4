namespace Brimeto.Brasatec.Interfaces.Calibration
{
    public enum CalibrationStepType
    {
        Automatic = 0,
        Calibration = 1,
        Manual = 2,

        // Other spellings callers use; each has the value of the member it stands for.
        CST_Manual = Manual,
    }
}
