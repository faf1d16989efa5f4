namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Satellites
{
    using System.Collections.Generic;
    using Brimeto.Brasatec.Interfaces.Gnss.Satellites;

    /// <summary>
    /// Implementation of ISatelliteContainer injection interface.
    /// </summary>
    public class SatelliteContainer : ISatelliteContainer
    {
        #region Fields

        /// <summary>
        /// Keeps insertion order; Add does not reject null or duplicate entries.
        /// </summary>
        private List<ISatellite> satellites = new List<ISatellite>();

        #endregion

        #region Methods

        /// <summary>
        /// Adds ISatellite to satelite container.
        /// </summary>
        /// <param name="satellite">The satellite instance.</param>
        public void Add( ISatellite satellite )
        {
            this.satellites.Add( satellite );
        }

        #endregion

        #region Properties

        /// <summary>
        /// Returns all registered ISatellite.
        /// </summary>
        public IEnumerable<ISatellite> Satellites
        {
            get
            {
                // Returns the live list, so callers see later Add calls and could cast it back to
                // a List and change it.
                return this.satellites;
            }
        }

        #endregion
    }
}
