using Brimeto.Brasatec.Interfaces.Gnss.Rtk;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Rtk
{
    /// <summary>
    /// Keeps Data about a reference frame
    /// </summary>
    public class ReferenceFrameDefinition : IReferenceFrameDefinition
    {
        /// <summary>
        /// All three fields start at their defaults (0, the enum default and 0.0) until they are
        /// set.
        /// </summary>
        private int _referenceFrameId;
        private ReferenceFrameEpoch _referenceFrameEpoch;
        private double _epoch;

        /// <summary>
        /// Initializes a new instance of the <see cref="ReferenceFrameDefinition"/> class.
        /// </summary>
        internal ReferenceFrameDefinition()
        {
        }

        /// <summary>
        /// Gets or sets the reference frame id.
        /// </summary>
        /// <value>The reference frame id.</value>
        public int ReferenceFrameId
        {
            get => _referenceFrameId;
            set => _referenceFrameId = value;
        }

        /// <summary>
        /// Gets or sets the reference frame epoch.
        /// </summary>
        /// <value>The reference frame epoch.</value>
        public ReferenceFrameEpoch ReferenceFrameEpoch
        {
            get => _referenceFrameEpoch;
            set => _referenceFrameEpoch = value;
        }

        /// <summary>
        /// Gets or sets the epoch.
        /// </summary>
        /// <value>The epoch.</value>
        public double Epoch
        {
            get => _epoch;
            set => _epoch = value;
        }
    }
}
