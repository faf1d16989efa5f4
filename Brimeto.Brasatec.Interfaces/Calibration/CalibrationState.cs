namespace Brimeto.Brasatec.Interfaces.Calibration
{
    public enum CalibrationState
    {
        Aborted = 0,
        CALIBRATED = 1,
        Canceled = 2,
        Checked = 3,
        Complete = 4,
        Finished = 5,
        Idle = 6,
        Interrupted = 7,
        NotDone = 8,
        NotOk = 9,
        NotStarted = 10,
        Prepare = 11,
        Preparing = 12,
        Removed = 13,
        Running = 14,
        VERIFIED = 15,
        WaitingToConfirm = 16,

        // Other spellings callers use; each has the value of the member it stands for.
        Cancelled = Canceled,
        WaitForConfirm = WaitingToConfirm,
    }
}
