using System;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Search
{
    public interface ISearchParameterTargetMode : ISearchParameter
    {
        TargetMode TargetMode { get; set; }
    }
}
