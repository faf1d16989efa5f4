using System;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Observations
{
    public interface IAnglePrecisionObservation : IObservation
    {
        Double HorizontalAnglePrecision { get; }

        Double VerticalAnglePrecision { get; }
    }
}
