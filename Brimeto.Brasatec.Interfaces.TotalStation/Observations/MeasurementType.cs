namespace Brimeto.Brasatec.Interfaces.TotalStation.Observations
{
    public enum MeasurementType
    {
        Angle = 0,
        DistanceAndAngle = 1,
        Homing = 2,
        Prism = 3,

        // Other spellings callers use; each has the value of the member it stands for.
        AngleAndDistance = DistanceAndAngle,
        AngleOnly = Angle,
        Angles = Angle,
        AnglesAndDistance = DistanceAndAngle,
        Full = DistanceAndAngle,
    }
}
