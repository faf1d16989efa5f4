using System;

namespace Brimeto.Brasatec.Interfaces.Calibration
{
    /// <summary>
    /// Names one requirement a calibration step sets on its input. Two instances are equal when they have the same name and the same
    /// type.
    /// </summary>
    public class CalibrationRequirementType : IEquatable<CalibrationRequirementType>
    {
        private readonly string name;


        protected CalibrationRequirementType(string name)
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

        public bool Equals(CalibrationRequirementType other)
        {
            if (ReferenceEquals(other, null))
                return false;
            return name == other.name && Type == other.Type;
        }

        public override bool Equals(object obj)
        {
            return Equals(obj as CalibrationRequirementType);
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
    /// A CalibrationRequirementType bound to the interface T.
    /// </summary>
    public class CalibrationRequirementType<T> : CalibrationRequirementType where T : ICalibrationRequirement
    {
        public CalibrationRequirementType(string name) : base(name)
        {
        }

        public override Type Type
        {
            get { return typeof(T); }
        }
    }
}
