namespace Brimeto.Brasatec.Interfaces.Calibration
{
    /// <summary>
    /// A requirement a calibration sets on its input; CalibrationRequirementType names its kind.
    /// </summary>
    public interface ICalibrationRequirement
    {
    }
}
