using Brasatec2 = Brimeto.Brasatec;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Observations
{
    using Brasatec = Brimeto.Brasatec.Interfaces.TotalStation.Observations;

    /// <summary>
    /// Angle observation in BRASATEC units.
    /// </summary>
    public class AngleObservation : Brasatec.IAngleObservation
    {
        /// <summary>
        /// Holds whichever SphericalAngles the chosen constructor supplied, and it is not replaced
        /// afterwards.
        /// </summary>
        private Brasatec2.SphericalAngles _sphericalAngles; 

        /// <summary>Constructor for instantiating an angle observation.</summary>
        /// <param name="horizontalAngle">The horizontal angle in radians</param>
        /// <param name="verticalAngle">The vertical angle in radians</param>
        public AngleObservation(double horizontalAngle, double verticalAngle)
        {
            // Both angles are taken in radians, as the parameter docs state, and go to
            // SphericalAngles unconverted and unvalidated.
            Angles = new Brasatec2.SphericalAngles(horizontalAngle, verticalAngle);
        }

        /// <summary>Constructor for instantiating an angle observation.</summary>
        /// <param name="sphericalAngles">An angle observation contains angles as a brimeto instrument interface spherical angles</param>
        public AngleObservation(Brasatec2.SphericalAngles sphericalAngles)
        {
            // The given object is stored as is, so if SphericalAngles is a reference type, the
            // caller and this observation share one instance.
            Angles = sphericalAngles;
        }

        /// <summary>Gets the measured angles in the instrument frame.</summary>
        public Brasatec2.SphericalAngles Angles
        {
            get { return _sphericalAngles; }
            private set { _sphericalAngles = value; }
        }
    }
}
