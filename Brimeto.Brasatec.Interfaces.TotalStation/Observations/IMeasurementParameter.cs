namespace Brimeto.Brasatec.Interfaces.TotalStation.Observations
{
    public interface IMeasurementParameter
    {
        MeasurementParameterType Type { get; }
    }
}
