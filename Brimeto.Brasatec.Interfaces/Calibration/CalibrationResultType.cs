using System;
using Brimeto.Brasatec.Interfaces.Corrections;

namespace Brimeto.Brasatec.Interfaces.Calibration
{
    /// <summary>
    /// Names one result of a calibration. Two instances are equal when they have the same name and the same
    /// type.
    /// </summary>
    public class CalibrationResultType : IEquatable<CalibrationResultType>
    {
        private readonly string name;

        public static readonly CalibrationResultType<IImuCenteringAlignmentError> ImuCenteringAlignmentError = new CalibrationResultType<IImuCenteringAlignmentError>("ImuCenteringAlignmentError");

        protected CalibrationResultType(string name)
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

        public bool Equals(CalibrationResultType other)
        {
            if (ReferenceEquals(other, null))
                return false;
            return name == other.name && Type == other.Type;
        }

        public override bool Equals(object obj)
        {
            return Equals(obj as CalibrationResultType);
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
    /// A CalibrationResultType bound to the interface T.
    /// </summary>
    public class CalibrationResultType<T> : CalibrationResultType where T : ICalibrationResult
    {
        public CalibrationResultType(string name) : base(name)
        {
        }

        public override Type Type
        {
            get { return typeof(T); }
        }
    }
}
