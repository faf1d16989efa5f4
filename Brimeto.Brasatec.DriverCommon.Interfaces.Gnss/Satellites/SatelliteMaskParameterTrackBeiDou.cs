namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Satellites
{
    using System;
    using Brimeto.Brasatec.Interfaces;
    using Brimeto.Brasatec.Interfaces.Gnss.Satellites;

    /// <summary>
    /// Base class for satellite mask parameter of type "TrackBeiDou".
    /// </summary>    
    public class SatelliteMaskParameterTrackBeiDou : ISatelliteMaskParameterTrackBeiDou
    {
        /// <summary>
        /// see <see cref="Interfaces.Gnss.Satellites.ISatelliteMaskParameter.Type"/>
        /// </summary>
        public SatelliteMaskParameterType Type
        {
            // Fixed type key by which this mask parameter is identified.
            get { return SatelliteMaskParameterType.trackBeiDou; }
        }

        /// <summary>
        /// see <see cref="Interfaces.Gnss.Satellites.ISatelliteMaskParameterTrackBeiDou.TrackBeiDou" /> 
        /// </summary>
        public virtual bool TrackBeiDou
        {
            get
            {
                return this.trackBeiDou;
            }

            set
            {
                // Any value is accepted; the default is false, so BeiDou tracking is off until it
                // is set.
                this.trackBeiDou = value;
            }
        }

        #region Attributes

        /// <summary>
        /// Store the values of the parameter members.
        /// </summary>
        private bool trackBeiDou;

        #endregion
    }
}
