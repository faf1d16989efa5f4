namespace Brimeto.Brasatec.Interfaces.TotalStation.ServoFocusAdvanced
{
    public enum ServoFocusParameterType
    {
        FocusDistanceMeters = 0,
        FocusAdvanced = 1,
        FocusMode = 2,
        PositionSteps = 3,
        SetFocusDistance = 4,

        // Other spellings callers use; each has the value of the member it stands for.
        Distance_Meters = FocusDistanceMeters,
        Position_Steps = PositionSteps,
    }
}
