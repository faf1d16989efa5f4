namespace Brimeto.Brasatec.Interfaces.TotalStation.Observations
{
    public enum MeasurementState
    {
        Active = 0,
        Canceled = 1,
        Canceling = 2,
        CancelRequested = 3,
        Complete = 4,
        Idle = 5,
        Inactive = 6,
        Measure = 7,
        Measuring = 8,
        NotMeasuring = 9,

        // Other spellings callers use; each has the value of the member it stands for.
        Cancelling = Canceling,
    }
}
