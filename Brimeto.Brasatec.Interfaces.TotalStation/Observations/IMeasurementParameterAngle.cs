namespace Brimeto.Brasatec.Interfaces.TotalStation.Observations
{
    public interface IMeasurementParameterAngle : IMeasurementParameter
    {
        Brimeto.Brasatec.SphericalAngles Angles { get; set; }
    }
}
