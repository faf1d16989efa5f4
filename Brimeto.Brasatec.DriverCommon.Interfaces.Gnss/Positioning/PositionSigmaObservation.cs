/*
 * Holds one fixed set of position uncertainty values, reported as ObservationType.PositionSigma:
 * sigmas for north, east and height, the north-east covariance, and the axes and orientation of an
 * error ellipse. The constructor takes every value once, and because each setter is private they
 * can only be read afterwards.
 */
using Brimeto.Brasatec.Interfaces.Gnss.Positioning;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Positioning
{
    public class PositionSigmaObservation : IPositionSigmaObservation
    {
        private double sigmaNorth;
        private double sigmaEast;
        private double sigmaHeight;
        private double covarianceNe;
        private double semiMajorAxis;
        private double semiMinorAxis;
        private double orientation;

        /// <summary>
        /// All seven parameters are doubles, so callers must pass them in exactly this order, since
        /// type checking cannot catch swapped arguments. Values are stored as given, with no range
        /// or NaN check. The order of the assignments below does not matter because each setter is
        /// independent.
        /// </summary>
        public PositionSigmaObservation(double sigmaNorth, double sigmaEast, double sigmaHeight,
            double covarianceNe, double semiMajorAxis, double semiMinorAxis, double orientation)
        {
            Orientation = orientation;
            SemiMinorAxis = semiMinorAxis;
            SigmaNorth = sigmaNorth;
            CovarianceNE = covarianceNe;
            SemiMajorAxis = semiMajorAxis;
            SigmaEast = sigmaEast;
            SigmaHeight = sigmaHeight;
        }

        public double SigmaNorth
        {
            get => sigmaNorth;
            private set => sigmaNorth = value;
        }

        public double SigmaEast
        {
            get => sigmaEast;
            private set => sigmaEast = value;
        }

        public double SigmaHeight
        {
            get => sigmaHeight;
            private set => sigmaHeight = value;
        }

        public double CovarianceNE
        {
            get => covarianceNe;
            private set => covarianceNe = value;
        }

        public double SemiMajorAxis
        {
            get => semiMajorAxis;
            private set => semiMajorAxis = value;
        }

        public double SemiMinorAxis
        {
            get => semiMinorAxis;
            private set => semiMinorAxis = value;
        }

        public double Orientation
        {
            get => orientation;
            private set => orientation = value;
        }

        public ObservationType ObservationType => ObservationType.PositionSigma;
    }
}
