namespace Brimeto.Brasatec.Interfaces.Calibration
{
    public enum AutomaticAction
    {
        Aim = 0,
        AimAndMeasure = 1,
        ApplyResults = 2,
        CalibrateTilt = 3,
        Calibration = 4,
        ChangeFace = 5,
        ExecuteCalibration = 6,
        Initiate = 7,
        Measure = 8,
        Measurement = 9,
        MeasurementTake = 10,
        Reset = 11,
        SaveResult = 12,
        WriteToEEPROM = 13,

        // Other spellings callers use; each has the value of the member it stands for.
        ApplyResult = ApplyResults,
    }
}
