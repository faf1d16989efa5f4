/*
 * Records a satellite count as an observation of type ObservationType.Satellites, set once by the
 * constructor.
 */
using Brimeto.Brasatec.Interfaces.Gnss.Positioning;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Positioning
{
    public class SatellitesObservation : ISatellitesObservation
    {
        private int numberOfSatellites;

        /// <summary>
        /// Any int is stored as given, including zero or negative counts.
        /// </summary>
        public SatellitesObservation(int numberOfSatellites)
        {
            NumberOfSatellites = numberOfSatellites;
        }

        public ObservationType ObservationType => ObservationType.Satellites;

        public int NumberOfSatellites
        {
            get => numberOfSatellites;
            private set => numberOfSatellites = value;
        }
    }
}
