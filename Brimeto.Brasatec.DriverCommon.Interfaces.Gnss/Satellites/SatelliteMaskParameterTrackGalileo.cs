namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Satellites
{
    using System;
    using Brimeto.Brasatec.Interfaces;
    using Brimeto.Brasatec.Interfaces.Gnss.Satellites;

    /// <summary>
    /// Base class for satellite mask parameter of type "TrackGalileo".
    /// </summary>    
    public class SatelliteMaskParameterTrackGalileo : ISatelliteMaskParameterTrackGalileo
    {
        /// <summary>
        /// see <see cref="Interfaces.Gnss.Satellites.ISatelliteMaskParameter.Type"/>
        /// </summary>
        public SatelliteMaskParameterType Type
        {
            // Fixed type key by which this mask parameter is identified.
            get { return SatelliteMaskParameterType.trackGalileo; }
        }

        /// <summary>
        /// see <see cref="Interfaces.Gnss.Satellites.ISatelliteMaskParameterTrackGalileo.TrackGalileo" /> 
        /// </summary>
        public virtual bool TrackGalileo
        {
            get
            {
                return this.trackGalileo;
            }

            set
            {
                // Any value is accepted; the default is false, so Galileo tracking is off until it
                // is set.
                this.trackGalileo = value;
            }
        }

        #region Attributes

        /// <summary>
        /// Store the values of the parameter members.
        /// </summary>
        private bool trackGalileo;

        #endregion
    }
}
