using System;

namespace Brimeto.Brasatec.Interfaces.Calibration
{
    /// <summary>
    /// Names one calibration procedure; the TotalStation, Vision and Gnss assemblies add the static fields. Two instances are equal when they have the same name and the same
    /// type.
    /// </summary>
    public class CalibrationType : IEquatable<CalibrationType>
    {
        private readonly string name;

        /// <summary>
        /// No calibration.
        /// </summary>
        public static readonly CalibrationType None = new CalibrationType("None");
        public static readonly CalibrationType<TiltSensorCalibration> TiltSensorCalibration = new CalibrationType<TiltSensorCalibration>("TiltSensorCalibration");
        public static readonly CalibrationType<MagnetometerCalibration> MagnetometerCalibration = new CalibrationType<MagnetometerCalibration>("MagnetometerCalibration");
        public static readonly CalibrationType<MagnetometerAlignment> MagnetometerAlignment = new CalibrationType<MagnetometerAlignment>("MagnetometerAlignment");

        protected CalibrationType(string name)
        {
            if (name == null)
                throw new ArgumentNullException("name");
            this.name = name;
        }

        public string Name
        {
            get { return name; }
        }

        /// <summary>
        /// The interface this type stands for.
        /// </summary>
        public virtual Type Type
        {
            get { return null; }
        }

        public bool Equals(CalibrationType other)
        {
            if (ReferenceEquals(other, null))
                return false;
            return name == other.name && Type == other.Type;
        }

        public override bool Equals(object obj)
        {
            return Equals(obj as CalibrationType);
        }

        public override int GetHashCode()
        {
            return name.GetHashCode();
        }

        public override string ToString()
        {
            return name;
        }
    }

    /// <summary>
    /// A CalibrationType bound to the interface T.
    /// </summary>
    public class CalibrationType<T> : CalibrationType where T : CalibrationContainer
    {
        public CalibrationType(string name) : base(name)
        {
        }

        public override Type Type
        {
            get { return typeof(T); }
        }
    }
}
