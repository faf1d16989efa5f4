using System;

namespace Brimeto.Brasatec.Interfaces.Calibration
{
    /// <summary>
    /// Names one parameter of a calibration. Two instances are equal when they have the same name and the same
    /// type.
    /// </summary>
    public class CalibrationParameterType : IEquatable<CalibrationParameterType>
    {
        private readonly string name;

        public static readonly CalibrationParameterType<ICalibrationParameterIgnoreWarning> IgnoreWarning = new CalibrationParameterType<ICalibrationParameterIgnoreWarning>("IgnoreWarning");
        public static readonly CalibrationParameterType<ICalibrationParameterValidityPeriod> ValidityPeriod = new CalibrationParameterType<ICalibrationParameterValidityPeriod>("ValidityPeriod");

        protected CalibrationParameterType(string name)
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

        public bool Equals(CalibrationParameterType other)
        {
            if (ReferenceEquals(other, null))
                return false;
            return name == other.name && Type == other.Type;
        }

        public override bool Equals(object obj)
        {
            return Equals(obj as CalibrationParameterType);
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
    /// A CalibrationParameterType bound to the interface T.
    /// </summary>
    public class CalibrationParameterType<T> : CalibrationParameterType where T : ICalibrationParameter
    {
        public CalibrationParameterType(string name) : base(name)
        {
        }

        public override Type Type
        {
            get { return typeof(T); }
        }
    }
}
