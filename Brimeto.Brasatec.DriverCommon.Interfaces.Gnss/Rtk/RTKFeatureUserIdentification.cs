using Brimeto.Brasatec.Interfaces.Gnss.Rtk;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Rtk
{
    /// <summary>
    /// RTK feature user identification information
    /// </summary>
    public class RtkFeatureUserIdentification : IRtkFeatureUserIdentification
    {
        /// <summary>
        /// UserId is stored as given and starts as null until it is set.
        /// </summary>
        private string _userId;

        /// <summary>
        /// Gets the type.
        /// </summary>
        /// <value>The type.</value>
        public RtkFeatureType Type => RtkFeatureType.USERIDENTIFICATION;

        /// <summary>
        /// User identification
        /// </summary>
        public virtual string UserId { get => _userId; set => _userId = value; }
    }
}
