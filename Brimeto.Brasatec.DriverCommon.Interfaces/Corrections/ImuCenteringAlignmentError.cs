using Brimeto.Brasatec.Interfaces.Calibration;
using Brimeto.Brasatec.Interfaces.Corrections;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Corrections
{
    /// <summary>
    /// Represents an IMU Centering Alignment
    /// </summary>
    public class ImuCenteringAlignmentError : IImuCenteringAlignmentError
    {
        /// <summary>
        /// Yaw, pitch and roll are set once in the constructor and are in radians, as the
        /// constructor documents.
        /// </summary>
        private readonly double _yaw;
        private readonly double _pitch;
        private readonly double _roll;

        /// <summary>
        /// Constructor.
        /// </summary>
        /// <param name="yaw">instrument yaw error in rad</param>
        /// <param name="pitch">instrument pitch error in rad</param>
        /// <param name="roll">instrument roll error in rad</param>
        public ImuCenteringAlignmentError(double yaw, double pitch, double roll)
        {
            _yaw = yaw;
            _pitch = pitch;
            _roll = roll;
        }

        /// <inheritdoc />
        public CalibrationResultType CalibrationResultType
        {
            // The result type is fixed, whatever the three angle values are.
            get { return CalibrationResultType.ImuCenteringAlignmentError; }
        }

        /// <inheritdoc />
        public virtual double Yaw
        {
            get { return _yaw; }
        }

        /// <inheritdoc />
        public virtual double Pitch
        {
            get { return _pitch; }
        }

        /// <inheritdoc />
        public virtual double Roll
        {
            get { return _roll; }
        }
    }
}
