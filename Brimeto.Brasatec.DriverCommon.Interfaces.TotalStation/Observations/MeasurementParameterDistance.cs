namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Observations
{
    using Brasatec = Brimeto.Brasatec.Interfaces.TotalStation.Observations;

    /// <summary>
    /// Slope distance and distance tolerance measurement parameters.
    /// </summary>
    public class MeasurementParameterDistance : Brasatec.IMeasurementParameterDistance
    {
        private double _slopeDistance;
        private double _tolerance;

        /// <summary>
        /// Constructor for instantiating a measurement parameter of a target slope distance and a distance tolerance parameters.
        /// </summary>
        /// <param name="slopeDistance">Slope distance from intermediary target to IMoS</param>
        /// <param name="tolerance">Tolerance for slope distance</param>
        public MeasurementParameterDistance(double slopeDistance, double tolerance)
        {
            // Neither value is checked, so a negative distance or tolerance is kept as given.
            _slopeDistance = slopeDistance;
            _tolerance =tolerance;
        }

        /// <summary>Gets the measurement parameter type. </summary>
        public Brasatec.MeasurementParameterType Type { get { return Brasatec.MeasurementParameterType.Distance; } }

        /// <summary>Slope distance</summary>
        public virtual double SlopeDistance
        {
            // The public setter can change the distance after construction, with no validation.
            get { return _slopeDistance; }
            set { _slopeDistance = value; }
        }

        /// <summary>Tolerance</summary>
        public virtual double Tolerance
        {
            // Tolerance is not checked against SlopeDistance or for sign, so any double is
            // accepted.
            get { return _tolerance; }
            set { _tolerance = value; }
        }
    }

}
