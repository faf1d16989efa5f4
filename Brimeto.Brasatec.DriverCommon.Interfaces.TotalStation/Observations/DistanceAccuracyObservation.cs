using System;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Observations
{
    using Brasatec = Brimeto.Brasatec.Interfaces.TotalStation.Observations;

    /// <summary>
    /// Slope distance accuracy observation from EDM accuracy of tacheometer in BRASATEC units.
    /// </summary>
    public class DistanceAccuracyObservation : Brasatec.IDistanceAccuracyObservation
    {
        /// <summary>
        /// Set only in the constructor, so the observation is immutable.
        /// </summary>
        private double _slopeDistanceAccuracy;

        /// <summary>Constructor for instantiating a distance accuracy observation.</summary>
        /// <param name="slopeDistanceAccuracy">The slope distance accuracy in meters</param>
        public DistanceAccuracyObservation(Double slopeDistanceAccuracy)
        {
            // Taken in meters, per the parameter doc, and stored without validation or conversion.
            SlopeDistanceAccuracy = slopeDistanceAccuracy;
        }

        /// <summary>Gets the measured slope distance accuracy.</summary>
        public Double SlopeDistanceAccuracy
        {
            get { return _slopeDistanceAccuracy; }
            private set { _slopeDistanceAccuracy = value; }
        }

    }
}
