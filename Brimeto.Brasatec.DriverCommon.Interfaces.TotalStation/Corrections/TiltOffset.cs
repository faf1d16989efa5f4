using Brimeto.Brasatec.Interfaces.TotalStation.Corrections;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Corrections
{
    /// <summary>
    /// Read-only after construction because the setters are private.
    /// </summary>
    public class TiltOffset : ITiltOffset
    {
        /// <summary>
        /// Initializes a new instance of the <see cref="TiltOffset"/> class.
        /// </summary>
        /// <param name="trunnion">The trunnion.</param>
        /// <param name="sighting">The sighting.</param>
        public TiltOffset(double trunnion, double sighting)
        {
            // Callers pass trunnion first and then sighting. The reversed assignment order here
            // has no effect.
            Sighting = sighting;
            Trunnion = trunnion;
        }

        /// <summary>
        /// Gets or sets the trunnion.
        /// </summary>
        /// <value>The trunnion.</value>
        public double Trunnion { get; private set; }

        /// <summary>
        /// Gets or sets the sighting.
        /// </summary>
        /// <value>The sighting.</value>
        public double Sighting { get; private set; }
    }
}
