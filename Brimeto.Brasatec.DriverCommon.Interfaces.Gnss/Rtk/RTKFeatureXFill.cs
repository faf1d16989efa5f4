using Brimeto.Brasatec.Interfaces.Gnss.Rtk;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Rtk
{
    /// <summary>
    /// RTK feature XFill information
    /// </summary>
    public class RtkFeatureXFill : IRtkFeatureXFill
    {
        /// <summary>
        /// Gets the type.
        /// </summary>
        /// <value>The type.</value>
        public RtkFeatureType Type => RtkFeatureType.XFILL;
    }
}
