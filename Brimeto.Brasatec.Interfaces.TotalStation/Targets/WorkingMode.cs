namespace Brimeto.Brasatec.Interfaces.TotalStation.Targets
{
    /// <summary>
    /// How an advanced prism target is measured. No mode has the value 0: a target whose mode is
    /// still default(WorkingMode) has none set. LockTarget is the name some callers use for
    /// Tracking (lock onto the prism and follow it), NoCompensation for Standard (measure the
    /// prism without locking).
    /// </summary>
    public enum WorkingMode
    {
        Auto = 1,
        Autolock = 2,
        Culumated = 3,
        IrLongRange = 4,
        OneMM = 5,
        PLS_2D = 6,
        Prism = 7,
        PrismOnly = 8,
        SingleShot = 9,
        Standard = 10,
        NoCompensation = Standard,
        Tracking = 11,
        LockTarget = Tracking,
    }
}
