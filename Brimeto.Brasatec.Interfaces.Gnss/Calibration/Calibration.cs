using Brimeto.Brasatec.Interfaces.Calibration;

namespace Brimeto.Brasatec.Interfaces.Gnss.Calibration
{
    /// <summary>The GNSS calibrations; each static field is a typed key.</summary>
    public class CalibrationTypeGNSS : CalibrationType
    {
        public static readonly CalibrationType<BiasCalibration> BiasCalibration = new CalibrationType<BiasCalibration>("BiasCalibration");
        public static readonly CalibrationType<MechanicalMisalignmentCalibration> MechanicalMisalignmentCalibration = new CalibrationType<MechanicalMisalignmentCalibration>("MechanicalMisalignmentCalibration");
        public static readonly CalibrationType<MechanicalMisalignmentCalibrationReset> MechanicalMisalignmentCalibrationReset = new CalibrationType<MechanicalMisalignmentCalibrationReset>("MechanicalMisalignmentCalibrationReset");

        protected CalibrationTypeGNSS(string name) : base(name)
        {
        }
    }

    /// <summary>Calibration of the sensor bias of the tilt sensor.</summary>
    public abstract class BiasCalibration : CalibrationContainer
    {
    }

    /// <summary>Calibration of the mechanical misalignment between antenna and tilt sensor.</summary>
    public abstract class MechanicalMisalignmentCalibration : CalibrationContainer
    {
    }

    /// <summary>Reset of the mechanical misalignment calibration.</summary>
    public abstract class MechanicalMisalignmentCalibrationReset : CalibrationContainer
    {
    }
}
