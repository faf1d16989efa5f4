using System;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Observations
{
    using Brasatec = Brimeto.Brasatec.Interfaces.TotalStation.Observations;

    /// <summary>
    /// 3D distance from EDM of tacheometer in BRASATEC units.
    /// </summary>
    public class DistanceObservation : Brasatec.IDistanceObservation
    {
        /// <summary>
        /// Set only in the constructor, so the distance cannot change afterwards.
        /// </summary>
        private double _slopeDistance;

        /// <summary>Constructor for instantiating a distance observation.</summary>
        /// <param name="slopeDistance">The 3D distance in meters</param>
        public DistanceObservation(Double slopeDistance)
        {
            // Taken in meters, per the parameter doc. Zero, negative and NaN values are stored as
            // given.
            SlopeDistance = slopeDistance;
        }

        /// <summary>Gets the measured 3D slope distance.</summary>
        public Double SlopeDistance
        {
            get { return _slopeDistance; }
            private set { _slopeDistance = value; }
        }

    }

}
