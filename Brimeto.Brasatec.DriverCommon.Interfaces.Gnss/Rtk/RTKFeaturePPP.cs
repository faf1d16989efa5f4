using Brimeto.Brasatec.Interfaces.Gnss.Rtk;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Rtk
{
    /// <summary>
    /// RTK feature PPP information
    /// </summary>
    public class RtkFeaturePPP : IRtkFeaturePPP
    {
        /// <summary>
        /// Name starts as null and is never checked when set.
        /// </summary>
        private string _name;

        /// <summary>
        /// Gets the type.
        /// </summary>
        /// <value>The type.</value>
        public RtkFeatureType Type => RtkFeatureType.PPP;

        /// <summary>
        /// Type Name of Feature
        /// </summary>
        public virtual string Name { get => _name; set => _name = value; }
    }
}
