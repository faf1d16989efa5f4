using System;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Observations
{
    public interface IMeasurementParameterDirectionalPrecision : IMeasurementParameter
    {
        double StandardDeviation { get; set; }

        double StandardDeviationMaxLimit { get; }

        double StandardDeviationMinLimit { get; }
    }
}
