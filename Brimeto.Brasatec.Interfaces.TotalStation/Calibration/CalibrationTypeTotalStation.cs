// ReSharper disable InconsistentNaming

using Brimeto.Brasatec.Interfaces.Calibration;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Calibration
{
    /// <summary>
    /// Holds one static CalibrationType&lt;T&gt; per total-station calibration, with T the
    /// container class it belongs to. Each container's Type property returns the matching field;
    /// for example, AutolockCalibrationReset returns AutolockReset.
    /// </summary>
    public class CalibrationTypeTotalStation : CalibrationType
    {
        /// <summary>
        /// nameof yields the field's own identifier as its text, so Compensator is named
        /// "Compensator". Renaming a field therefore changes the name passed to the base as well.
        /// </summary>
        public static readonly CalibrationType<CompensatorCalibration> Compensator = new CalibrationType<CompensatorCalibration>(nameof(Compensator));
        public static readonly CalibrationType<AutolockCalibration> Autolock = new CalibrationType<AutolockCalibration>(nameof(Autolock));
        public static readonly CalibrationType<AutolockCalibrationAutomatic> AutolockAutomatic = new CalibrationType<AutolockCalibrationAutomatic>(nameof(AutolockAutomatic));
        public static readonly CalibrationType<CollimationErrorCalibration> CollimationError = new CalibrationType<CollimationErrorCalibration>(nameof(CollimationError));
        public static readonly CalibrationType<CollimationAndTrunnionAxisErrorCalibration> CollimationAndTrunnionAxisError = new CalibrationType<CollimationAndTrunnionAxisErrorCalibration>(nameof(CollimationAndTrunnionAxisError));
        public static readonly CalibrationType<TrunnionAxisErrorCalibration> TrunnionAxisError = new CalibrationType<TrunnionAxisErrorCalibration>(nameof(TrunnionAxisError));
        public static readonly CalibrationType<GreenHighPowerLaserCalibration> GreenHighPowerLaser = new CalibrationType<GreenHighPowerLaserCalibration>(nameof(GreenHighPowerLaser));
        public static readonly CalibrationType<AutoFocusCalibration> AutoFocus = new CalibrationType<AutoFocusCalibration>(nameof(AutoFocus));
        public static readonly CalibrationType<AutolockCalibrationReset> AutolockReset = new CalibrationType<AutolockCalibrationReset>(nameof(AutolockReset));
        public static readonly CalibrationType<LaserCalibration> LaserCalibration = new CalibrationType<LaserCalibration>(nameof(LaserCalibration));
        public static readonly CalibrationType<LaserFocusCalibration> LaserFocus = new CalibrationType<LaserFocusCalibration>(nameof(LaserFocus));
        public static readonly CalibrationType<FieldCalibrationAutomatic> FieldCalibrationAutomatic = new CalibrationType<FieldCalibrationAutomatic>(nameof(FieldCalibrationAutomatic));

        /// <summary>
        /// Private, and every field is of the generic type rather than this class, so nothing shown
        /// calls this constructor and the class serves only as a holder.
        /// </summary>
        private CalibrationTypeTotalStation(string name) : base(name) { }
    }
}
