namespace Brimeto.Brasatec.Interfaces.TotalStation.Search
{
    public enum SearchState
    {
        Active = 0,
        Complete = 1,
        Established = 2,
        Idle = 3,
        NotSearching = 4,
        Searching = 5,
    }
}
