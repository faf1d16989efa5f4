using System;

namespace Brimeto.Brasatec
{
    /// <summary>
    /// A horizontal and a vertical angle in radians, as frames and scan areas use them.
    /// </summary>
    public struct HaVaAngles : IEquatable<HaVaAngles>
    {
        private readonly double horizontalAngle;
        private readonly double verticalAngle;
        private readonly bool isSet;

        public HaVaAngles(double horizontalAngle, double verticalAngle)
        {
            this.horizontalAngle = horizontalAngle;
            this.verticalAngle = verticalAngle;
            this.isSet = true;
        }

        public double HorizontalAngle
        {
            get { return horizontalAngle; }
        }

        public double VerticalAngle
        {
            get { return verticalAngle; }
        }

        /// <summary>
        /// True for a default value that no constructor set; (0, 0) built by the constructor is not
        /// empty.
        /// </summary>
        public bool IsEmpty
        {
            get { return !isSet; }
        }

        public bool Equals(HaVaAngles other)
        {
            return isSet == other.isSet && horizontalAngle.Equals(other.horizontalAngle) && verticalAngle.Equals(other.verticalAngle);
        }

        public override bool Equals(object obj)
        {
            return obj is HaVaAngles && Equals((HaVaAngles)obj);
        }

        public override int GetHashCode()
        {
            return horizontalAngle.GetHashCode() ^ (verticalAngle.GetHashCode() * 397);
        }

        public static bool operator ==(HaVaAngles left, HaVaAngles right)
        {
            return left.Equals(right);
        }

        public static bool operator !=(HaVaAngles left, HaVaAngles right)
        {
            return !left.Equals(right);
        }

        public override string ToString()
        {
            return string.Format("Ha={0} Va={1}", horizontalAngle, verticalAngle);
        }
    }
}
