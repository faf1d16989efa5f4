namespace Brimeto.Brasatec.Interfaces.TotalStation.Observations
{
    public interface IFieldCalibrationStatusObservation : IObservation
    {
        Brimeto.Brasatec.Interfaces.TotalStation.Observations.FieldCalibrationStatus FieldCalibrationStatus { get; }
    }
}
