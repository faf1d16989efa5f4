using Brimeto.Brasatec.Interfaces.Gnss.Rtk;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Rtk
{
    /// <summary>
    /// Link parameter for RTX Satellite settings
    /// </summary>
    public class LinkParameterRTXSatelliteSettings : ILinkParameterRTXSatelliteSettings
    {
        /// <summary>
        /// Gets the link parameter type.
        /// </summary>
        /// <value>The link parameter type.</value>
        public LinkParameterType Type => LinkParameterType.SATELLITESETTINGSRTX;
    }
}
