namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Satellites
{
    using Brimeto.Brasatec.Interfaces.Gnss.Satellites;

    /// <summary>
    /// Implementation of ISatellite injection interface.
    /// </summary>
    public class Satellite : ISatellite
    {
        #region Implementation of Interfaces.Gnss.Satellites.ISatellite

        /// <summary>
        /// see <see cref="Interfaces.Gnss.Satellites.ISatellite.Azimuth"/>
        /// </summary>
        public virtual double Azimuth { get; set; }

        /// <summary>
        /// see <see cref="Interfaces.Gnss.Satellites.ISatellite.Elevation"/>
        /// </summary>
        public virtual double Elevation { get; set; }

        /// <summary>
        /// see <see cref="Interfaces.Gnss.Satellites.ISatellite.Enabled"/>
        /// </summary>
        public virtual bool Enabled { get; set; }

        /// <summary>
        /// see <see cref="Interfaces.Gnss.Satellites.ISatellite.Number"/>
        /// </summary>
        public virtual int Number { get; set; }

        /// <summary>
        /// see <see cref="Interfaces.Gnss.Satellites.ISatellite.SatelliteType"/>
        /// </summary>
        public virtual SatelliteType SatelliteType { get; set; }

        /// <summary>
        /// see <see cref="Interfaces.Gnss.Satellites.ISatellite.Used"/>
        /// </summary>
        public virtual bool Used { get; set; }

        /// <summary>
        /// see <see cref="Interfaces.Gnss.Satellites.ISatellite.SNR1"/>
        /// </summary>
        public virtual double SNR1 { get; set; }

        /// <summary>
        /// see <see cref="Interfaces.Gnss.Satellites.ISatellite.SNR2"/>
        /// </summary>
        public virtual double SNR2 { get; set; }

        /// <summary>
        /// see <see cref="Interfaces.Gnss.Satellites.ISatellite.SNR5"/>
        /// </summary>
        public virtual double SNR5 { get; set; }

        /// <summary>
        /// see <see cref="Interfaces.Gnss.Satellites.ISatellite.SNR2C"/>
        /// </summary>
        public virtual double SNR2C { get; set; }

        /// <summary>
        /// see <see cref="Interfaces.Gnss.Satellites.ISatellite.SatelliteTypeChar"/>
        /// </summary>
        public virtual char SatelliteTypeChar { get; set; }

        #endregion
    }
}
