namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Observations
{
    using Brasatec = Brimeto.Brasatec.Interfaces.TotalStation.Observations;

    /// <summary>
    /// Angle
    /// </summary>
    public class MeasurementParameterAngle : Brasatec.IMeasurementParameterAngle
    {
        private Brimeto.Brasatec.SphericalAngles _sphericalAngles;

        /// <summary>
        /// Constructor of the measurement parameter for a target angle.
        /// </summary>
        /// <param name="angles">Target angle as Brimeto.Brasatec:SphericalAngles object</param>
        public MeasurementParameterAngle(Brimeto.Brasatec.SphericalAngles angles)
        {
            // Stored as is. Unlike AngleObservation, the Angles setter is public and virtual, so
            // the value can be replaced later.
            _sphericalAngles = angles;
        }
        /// <summary>Gets the measurement parameter type. </summary>
        public Brasatec.MeasurementParameterType Type { get { return Brasatec.MeasurementParameterType.Angle; } }

        /// <summary>Target angle</summary>
        public virtual Brimeto.Brasatec.SphericalAngles Angles
        {
            // Getter and setter are both virtual, so a subclass can change where the angles are
            // kept.
            get { return _sphericalAngles; }
            set { _sphericalAngles = value; }
        }
    }
}
