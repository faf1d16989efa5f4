namespace Brimeto.Brasatec.Interfaces.TotalStation.Targets
{
    public enum Prism360DegreeTargetLockMode
    {
        Active = 0,
        ShortRangeOptimization = 1,
    }
}
