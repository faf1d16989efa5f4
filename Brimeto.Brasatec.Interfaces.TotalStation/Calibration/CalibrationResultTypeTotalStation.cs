/*
 * Lists the calibration result kinds for total stations as static fields, each binding a display
 * text to the result interface that kind of result takes. The private constructor means the class
 * only holds these fields and cannot be created from outside.
 */
using Brimeto.Brasatec.Interfaces.Calibration;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Calibration

{
    public class CalibrationResultTypeTotalStation : CalibrationResultType
    {
        public static readonly CalibrationResultType<ICalibrationResultCollimationError> CollimationError =
            new CalibrationResultType<ICalibrationResultCollimationError>("Collimation Error");

        public static readonly CalibrationResultType<ICalibrationResultTrunnionAxisError> TrunnionAxisError =
            new CalibrationResultType<ICalibrationResultTrunnionAxisError>("Trunnion Axis Error");

        public static readonly CalibrationResultType<ICalibrationResultGreenHighPowerLaserCollimationError> GreenHighPowerLaserCollimationError =
            new CalibrationResultType<ICalibrationResultGreenHighPowerLaserCollimationError>("Green High Power Laser Collimation Error");

        public static readonly CalibrationResultType<ICalibrationResultAutoFocusOffset> AutoFocusOffset =
            new CalibrationResultType<ICalibrationResultAutoFocusOffset>("AutoFocus Offset");

        /// <summary>
        /// Private, so no instance can be made outside the class; the fields above are of the
        /// generic base type and do not use this constructor.
        /// </summary>
        private CalibrationResultTypeTotalStation()
            : base("name")
        {
        }
    }
}
