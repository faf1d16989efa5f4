namespace Brimeto.Brasatec.Interfaces.TotalStation.Observations
{
    public enum MeasurementParameterType
    {
        Angle = 0,
        DirectionalPrecision = 1,
        Directions = 2,
        Distance = 3,
        DistancePrecision = 4,
        EdmTimeout = 5,
        MeasurementMode = 6,
        MeasurementParameterEdmTimeout = 7,
        MeasurementParameterPointList = 8,
        MeasurementParameterSpeed = 9,
        MeasurementParameterStandardDeviation = 10,
        Mode = 11,
        PointList = 12,
        Precision = 13,
        Speed = 14,

        // Other spellings callers use; each has the value of the member it stands for.
        Angles = Angle,
    }
}
