using Brimeto.Brasatec.Interfaces.Calibration;
using Brimeto.Brasatec.Interfaces.TotalStation.Calibration;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Calibration
{
    /// <summary>
    /// Container for an instrument autofocus offset calibration.
    /// </summary>
    public class CalibrationResultAutoFocusOffset : ICalibrationResultAutoFocusOffset
    {
        /// <summary>
        /// Initializes a new instance of the <see cref="CalibrationResultAutoFocusOffset"/> class.
        /// </summary>
        /// <param name="offsetFace1">The offset face1.</param>
        /// <param name="offsetFace2">The offset face2.</param>
        public CalibrationResultAutoFocusOffset(double offsetFace1, double offsetFace2)
        {
            // One offset is stored per telescope face, with face 1 passed first. Both are doubles,
            // so swapped arguments still compile. The values are read-only after construction, and
            // the result type is always AutoFocusOffset.
            OffsetFace1 = offsetFace1;
            OffsetFace2 = offsetFace2;
        }

        /// <summary>
        /// Gets or sets Measurement offset.
        /// </summary>
        /// <value>
        /// The offset face1.
        /// </value>
        public double OffsetFace1 { get; private set; }

        /// <summary>
        /// Gets or sets Measurement offset.
        /// </summary>
        /// <value>
        /// The offset face2.
        /// </value>
        public double OffsetFace2 { get; private set; }

        /// <summary>
        /// Gets correction type.
        /// </summary>
        /// <value>
        /// The type of the correction.
        /// </value>
        public CalibrationResultType CalibrationResultType => CalibrationResultTypeTotalStation.AutoFocusOffset;
    }
}
