using System;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Search
{
    public interface ISearchParameterView : ISearchParameter
    {
        SearchView View { get; set; }
    }
}
