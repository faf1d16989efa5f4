using System;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Search
{
    public interface ISearchParameterHorizontalAngle : ISearchParameter
    {
        double HorizontalAngle { get; set; }

        double HorizontalAngleMaximum { get; }

        double HorizontalAngleMinimum { get; }
    }
}
