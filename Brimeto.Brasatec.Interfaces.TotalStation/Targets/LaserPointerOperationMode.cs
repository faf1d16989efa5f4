namespace Brimeto.Brasatec.Interfaces.TotalStation.Targets
{
    public enum LaserPointerOperationMode
    {
        Abn = 0,
        Alignment = 1,
        ExtendedRangeFlashing = 2,
        Helmer = 3,
        LowLight = 4,
        OFF = 5,
        On = 6,
        PointOnly = 7,
        Rtk = 8,
        Standard = 9,
        Stopped = 10,

        // Other spellings callers use; each has the value of the member it stands for.
        Off = OFF,
    }
}
