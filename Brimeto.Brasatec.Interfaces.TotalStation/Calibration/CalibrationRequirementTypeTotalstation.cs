/*
 * Gives named requirement kinds for total stations, each static field pairing a display text with
 * the requirement interface it stands for.
 */
using Brimeto.Brasatec.Interfaces.Calibration;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Calibration
{
    public class CalibrationRequirementTypeTotalstation : CalibrationRequirementType
    {
        /// <summary>
        /// These fields are built as CalibrationRequirementType&lt;T&gt;, not as this class, so the
        /// ToString override below does not apply to them.
        /// </summary>
        public static readonly CalibrationRequirementType<ICalibrationRequirementVerticalAngle> VerticalAngle = new CalibrationRequirementType<ICalibrationRequirementVerticalAngle>("Vertical Angle");
        public static readonly CalibrationRequirementType<ICalibrationRequirementSlopeDistance> SlopeDistance = new CalibrationRequirementType<ICalibrationRequirementSlopeDistance>("Slope distance");

        private readonly string name;

        public CalibrationRequirementTypeTotalstation(string name)
            : base(nameof(name))
        {
            this.name = name;
        }

        /// <summary>
        /// Returns the text given to the constructor, which is kept in this class's own field
        /// rather than taken from the base.
        /// </summary>
        public override string ToString()
        {
            return name;
        }

    }
}
