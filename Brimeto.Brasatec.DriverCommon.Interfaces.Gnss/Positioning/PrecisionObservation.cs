/*
 * Carries a horizontal and a vertical precision figure, reported as ObservationType.Precision, set
 * once in the constructor and read-only afterwards.
 */
using Brimeto.Brasatec.Interfaces.Gnss.Positioning;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Positioning
{
    public class PrecisionObservation : IPrecisionObservation
    {
        private double vert;
        private double horiz;

        /// <summary>
        /// Horizontal comes first in the parameter list, even though the assignments run vertical
        /// first, so keep call sites in horizontal, vertical order.
        /// </summary>
        public PrecisionObservation(double horizontalPrecision, double verticalPrecision)
        {
            VerticalPrecision = verticalPrecision;
            HorizontalPrecision = horizontalPrecision;
        }

        public virtual ObservationType ObservationType => ObservationType.Precision;

        public double VerticalPrecision
        {
            get => vert;
            private set => vert = value;
        }

        public double HorizontalPrecision
        {
            get => horiz;
            private set => horiz = value;
        }
    }
}
