using System;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Observations
{
    public interface IMeasurementParameterEdmTimeout : IMeasurementParameter
    {
        int EdmTimeout { get; set; }

        int EdmTimeoutMaxLimit { get; }

        int EdmTimeoutMinLimit { get; }
    }
}
