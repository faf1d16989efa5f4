using System;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Search
{
    public interface ISearchParameterRelativeAngles : ISearchParameter
    {
        double HorizontalAngle { get; set; }

        double HorizontalAngleMaximum { get; }

        double HorizontalAngleMinimum { get; }

        double VerticalAngle { get; set; }

        double VerticalAngleMaximum { get; }

        double VerticalAngleMinimum { get; }
    }
}
