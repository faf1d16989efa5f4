using System;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Search
{
    public interface ISearchParameterAbsoluteAngles : ISearchParameter
    {
        double HorizontalStartAngle { get; set; }

        double HorizontalStopAngle { get; set; }

        double VerticalAngle { get; set; }
    }
}
