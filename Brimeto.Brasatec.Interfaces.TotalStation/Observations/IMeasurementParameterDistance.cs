namespace Brimeto.Brasatec.Interfaces.TotalStation.Observations
{
    public interface IMeasurementParameterDistance : IMeasurementParameter
    {
        double SlopeDistance { get; set; }

        double Tolerance { get; set; }
    }
}
