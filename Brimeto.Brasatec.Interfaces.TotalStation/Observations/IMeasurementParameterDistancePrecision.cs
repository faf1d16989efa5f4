using System;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Observations
{
    public interface IMeasurementParameterDistancePrecision : IMeasurementParameter
    {
        double StandardDeviation { get; set; }

        double StandardDeviationMaxLimit { get; }

        double StandardDeviationMinLimit { get; }
    }
}
