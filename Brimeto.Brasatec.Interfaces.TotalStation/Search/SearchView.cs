namespace Brimeto.Brasatec.Interfaces.TotalStation.Search
{
    public enum SearchView
    {
        Small = 0,
        Wide = 1,
        WideAndSmall = 2,
    }
}
