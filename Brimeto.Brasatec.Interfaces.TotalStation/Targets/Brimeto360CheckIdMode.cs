namespace Brimeto.Brasatec.Interfaces.TotalStation.Targets
{
    public enum Brimeto360CheckIdMode
    {
        CheckId = 0,
        CheckRangeOnly = 1,
        DoNotCheckId = 2,
    }
}
