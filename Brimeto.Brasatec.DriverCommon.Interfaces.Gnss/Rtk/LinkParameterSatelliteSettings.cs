using Brimeto.Brasatec.Interfaces.Gnss.Rtk;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Rtk
{
    /// <summary>
    /// Link parameter for Satellite settings
    /// </summary>
    public class LinkParameterSatelliteSettings : ILinkParameterSatelliteSettings
    {
        /// <summary>
        /// Gets the link parameter type.
        /// </summary>
        /// <value>The link parameter type.</value>
        public LinkParameterType Type => LinkParameterType.SATELLITESETTINGS;
    }
}
