/*
 * Stores one ratio figure as an observation of type ObservationType.RatioAtInitialization, set in
 * the constructor and read-only to callers.
 */
using Brimeto.Brasatec.Interfaces.Gnss.Positioning;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Positioning
{
    public class RatioAtInitializationObservation : IRatioAtInitializationObservation
    {
        private double ratio;

        /// <summary>
        /// Any double is accepted, including zero, negative values or NaN.
        /// </summary>
        public RatioAtInitializationObservation(double ratio)
        {
            Ratio = ratio;
        }

        public ObservationType ObservationType => ObservationType.RatioAtInitialization;

        public double Ratio
        {
            get => ratio;
            private set => ratio = value;
        }
    }
}
