using Brimeto.Brasatec.Interfaces.Gnss.Positioning;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Positioning
{
    /// <summary>
    /// Velocity observation for a gnss positioning system.
    /// </summary>
    public class VelocityObservation : IVelocityObservation
    {
        #region Private Declarations
        /// <summary>
        /// Heading is documented as radians within [0, 2PI], but nothing here enforces it. A value
        /// such as 7.0 is kept as is rather than wrapped to 0.717.
        /// </summary>
        private double _heading;
        private double _horizontal;
        private double _vertical;
        #endregion

        #region Constructors
        /// <summary>
        /// Constructor to populate velocity observation
        /// </summary>
        /// <param name="heading"></param>
        /// <param name="horizontal"></param>
        /// <param name="vertical"></param>
        public VelocityObservation(double heading, double horizontal, double vertical)
        {
            // The arguments are assigned in the order heading, horizontal, vertical. Passing
            // speeds in the wrong order still compiles, because all three are doubles.
            Heading = heading;
            Horizontal = horizontal;
            Vertical = vertical;
        }
        #endregion

        #region IVelocityObservation Members
        /// <summary>
        /// The ObservationType
        /// </summary>
        public virtual Brimeto.Brasatec.Interfaces.Gnss.Positioning.ObservationType ObservationType
        {
            get
            {
                // Virtual, like VCVObservation, so a subclass can report a different observation
                // type.
                return Brimeto.Brasatec.Interfaces.Gnss.Positioning.ObservationType.Velocity;
            }
        }

        /// <summary>
        /// Velocity heading in radians [0, 2PI]
        /// </summary>
        /// <remarks>
        /// Complies with the navigational reference frame where the plane follows the tangent to the earth at the current position off the observation.
        /// North is represented by 0 and increases toward 2PI
        /// </remarks>
        public double Heading
        {
            get
            {
                return this._heading;
            }

            // The private setter makes the observation immutable after construction.
            private set
            {
                this._heading = value;
            }
        }

        /// <summary>
        /// Horizontal velocity in meters/sec
        /// </summary>
        public double Horizontal
        {
            get
            {
                return this._horizontal;
            }

            private set
            {
                this._horizontal = value;
            }
        }

        /// <summary>
        /// Vertical velocity in meters/sec
        /// </summary>
        public double Vertical
        {
            get
            {
                return this._vertical;
            }

            private set
            {
                this._vertical = value;
            }
        }
        #endregion
    }
}
