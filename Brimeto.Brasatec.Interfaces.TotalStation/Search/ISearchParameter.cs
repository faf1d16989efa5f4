namespace Brimeto.Brasatec.Interfaces.TotalStation.Search
{
    public interface ISearchParameter
    {
        SearchParameterType Type { get; }
    }
}
