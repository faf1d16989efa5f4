namespace Brimeto.Brasatec.Interfaces.TotalStation.Targets
{
    public enum BrimetoMultiTrackCheckIdMode
    {
        Active = 0,
        CheckId = 1,
        DoNotCheckId = 2,
        SemiActive = 3,
    }
}
