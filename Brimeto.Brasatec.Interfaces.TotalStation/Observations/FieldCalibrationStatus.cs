namespace Brimeto.Brasatec.Interfaces.TotalStation.Observations
{
    public enum FieldCalibrationStatus
    {
    }
}
