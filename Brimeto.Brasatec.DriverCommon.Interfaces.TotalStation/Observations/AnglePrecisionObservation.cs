using System;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Observations
{
    using Brasatec = Brimeto.Brasatec.Interfaces.TotalStation.Observations;

    /// <summary>
    /// Angle precision observation in BRASATEC units
    /// </summary>
    public class AnglePrecisionObservation : Brasatec.IAnglePrecisionObservation
    {
        /// <summary>
        /// Set only in the constructor, so the observation is immutable once built.
        /// </summary>
        private double _horizontalAnglePrecision;
        private double _verticalAnglePrecision;

        /// <summary>
        /// Constructor for instantiating an angle precision observation
        /// </summary>
        /// <param name="haPrecision">Horizontal angle precision</param>
        /// <param name="vaPrecision">Vertical angle precision</param>
        public AnglePrecisionObservation(Double haPrecision, Double vaPrecision)
        {
            // No validation is done, so any double, including negative or NaN, is kept as given.
            HorizontalAnglePrecision = haPrecision;
            VerticalAnglePrecision = vaPrecision;
        }

        /// <summary>Gets the measured horizontal angle precision</summary>
        public Double HorizontalAnglePrecision
        {
            get { return _horizontalAnglePrecision; }
            private set { _horizontalAnglePrecision = value; }
        }

        /// <summary>Gets the measured vertical angle precision in BRASATEC units</summary>
        public Double VerticalAnglePrecision
        {
            get { return _verticalAnglePrecision; }
            private set { _verticalAnglePrecision = value; }
        }

    }
}
