using System;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Observations
{
    using Brasatec = Brimeto.Brasatec.Interfaces.TotalStation.Observations;

    /// <summary>
    /// Direction precision observation in BRASATEC units.
    /// </summary>
    public class DirectionalPrecisionObservation : Brasatec.IDirectionalPrecisionObservation
    {
        /// <summary>
        /// Set only in the constructor, so the value is fixed for the life of the object.
        /// </summary>
        private double _directionalPrecision;

        /// <summary>
        /// Constructor for instantiating a directional precision observation
        /// </summary>
        /// <param name="directionalPrecision">Directional precision observation</param>
        public DirectionalPrecisionObservation(Double directionalPrecision)
        {
            // Stored without any range check.
            DirectionalPrecision = directionalPrecision;
        }

        /// <summary>Gets the measured directional precision</summary>
        public Double DirectionalPrecision
        {
            get { return _directionalPrecision; }
            private set { _directionalPrecision = value; }
        }

    }
}
