namespace Brimeto.Brasatec.Interfaces.Tilt
{
    public enum TiltState
    {
        _1Axis = 0,
        BothAxesInTolerance = 1,
        Continuous = 2,
        DataIsValid = 3,
        HorizontalAxisOutOfTolerance = 4,
        Leveled = 5,
        Locked = 6,
        NeedsCalibration = 7,
        NeedsCheck = 8,
        NotLeveled = 9,
        Off = 10,
        Ok = 11,
        OutOfRange = 12,
        Setting = 13,
        Stabilizing = 14,
        Tilting = 15,
        Unknown = 16,
        UntiltedValid = 17,
        Valid = 18,
    }
}
