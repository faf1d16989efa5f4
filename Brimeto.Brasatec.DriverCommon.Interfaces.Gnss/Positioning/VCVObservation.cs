using Brimeto.Brasatec.Interfaces.Gnss.Positioning;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Positioning
{
    /// <summary>
    /// The VCV observation for a gnss positioning system. 
    /// </summary>
    public class VCVObservation : IVCVObservation
    {
        #region Private Declarations
        /// <summary>
        /// Six fields hold the upper triangle of a symmetric 3x3 matrix. The lower entries are
        /// implied: YX equals XY, ZX equals XZ, and ZY equals YZ.
        /// </summary>
        private double _vcvXX;
        private double _vcvXY;
        private double _vcvXZ;
        private double _vcvYY;
        private double _vcvYZ;
        private double _vcvZZ;
        /// <summary>
        /// Stored as given. Nothing here scales the six entries by this value.
        /// </summary>
        private double _unitVariance;
        #endregion

        /// <summary>
        /// Constructor to populate VCV observation
        /// </summary>
        /// <param name="vCVxx"></param>
        /// <param name="vCVxy"></param>
        /// <param name="vCVxz"></param>
        /// <param name="vCVyy"></param>
        /// <param name="vCVyz"></param>
        /// <param name="vCVzz"></param>
        /// <param name="unitVariance"></param>
        public VCVObservation(double vCVxx, double vCVxy, double vCVxz, double vCVyy, double vCVyz, double vCVzz, double unitVariance)
        {
            // The instance is immutable once built, because all setters are private. The values
            // are not validated, so the matrix is not checked for symmetry, positive diagonals or
            // positive definiteness.
            VCVxx = vCVxx;
            VCVxy = vCVxy;
            VCVxz = vCVxz;
            VCVyy = vCVyy;
            VCVyz = vCVyz;
            VCVzz = vCVzz;
            UnitVariance = unitVariance;
        }

        #region IVCVObservation Members
        /// <summary>
        /// The ObservationType
        /// </summary>
        public virtual Brimeto.Brasatec.Interfaces.Gnss.Positioning.ObservationType ObservationType
        {
            get
            {
                // Virtual, so a subclass can report a different type. The values themselves cannot
                // be changed.
                return Brimeto.Brasatec.Interfaces.Gnss.Positioning.ObservationType.VCV;
            }
        }

        /// <summary>
        /// The VCVxx
        /// </summary>
        public double VCVxx
        {
            get
            {
                return this._vcvXX;
            }
            private set { this._vcvXX = value; }
        }

        /// <summary>
        /// The VCVxy
        /// </summary>
        public double VCVxy
        {
            get
            {
                return this._vcvXY;
            }
            private set { this._vcvXY = value; }
        }

        /// <summary>
        /// The VCVxz
        /// </summary>
        public double VCVxz
        {
            get
            {
                return this._vcvXZ;
            }
            private set { this._vcvXZ = value; }
        }

        /// <summary>
        /// The VCVyy
        /// </summary>
        public double VCVyy
        {
            get
            {
                return this._vcvYY;
            }
            private set { this._vcvYY = value; }
        }

        /// <summary>
        /// The VCVyz
        /// </summary>
        public double VCVyz
        {
            get
            {
                return this._vcvYZ;
            }
            private set { this._vcvYZ = value; }
        }

        /// <summary>
        /// The VCVzz
        /// </summary>
        public double VCVzz
        {
            get
            {
                return this._vcvZZ;
            }
            private set { this._vcvZZ = value; }
        }

        /// <summary>
        /// The Unit Variance
        /// </summary>
        public double UnitVariance
        {
            get
            {
                return this._unitVariance;
            }
            private set { this._unitVariance = value; }
        }
        #endregion
    }
}
