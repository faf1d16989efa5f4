namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Observations
{
    using Brasatec = Brimeto.Brasatec.Interfaces.TotalStation.Observations;

    /// <summary>
    /// Slope distance observation precision in BRASATEC units
    /// </summary>
    public class DistancePrecisionObservation : Brasatec.IDistancePrecisionObservation
    {
        /// <summary>
        /// Set only in the constructor, so the object is immutable after construction.
        /// </summary>
        private double _slopeDistancePrecision;

        /// <summary>
        /// Constructor for instantiating a distance precision observation
        /// </summary>
        /// <param name="slopeDistancePrecision">Slope distance precision</param>
        public DistancePrecisionObservation(double slopeDistancePrecision)
        {
            // Stored without a range check.
            SlopeDistancePrecision = slopeDistancePrecision;
        }

        /// <summary>Gets the measured slope distance precision</summary>
        public double SlopeDistancePrecision
        {
            get { return _slopeDistancePrecision; }
            private set { _slopeDistancePrecision = value; }
        }

    }

}
