using System;
using System.Collections.Generic;
using System.Linq;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Search
{
    public interface ISearchParameterMode : ISearchParameter
    {
        SearchMode Mode { get; set; }

        bool IsSupported(SearchMode mode);

        IEnumerable<SearchMode> ListSupportedSearchModes();
    }
}
