namespace Brimeto.Brasatec.Interfaces.TotalStation.Search
{
    public enum SearchMode
    {
        CoarseAndFineTargetSearch = 0,
        CoarseTargetSearch = 1,
        Download = 2,
        TargetByTargetSearch = 3,
    }
}
