using System;

namespace Brimeto.Brasatec
{
    /// <summary>
    /// A horizontal and a vertical angle in radians.
    /// </summary>
    public struct SphericalAngles : IEquatable<SphericalAngles>, IComparable<SphericalAngles>
    {
        private const double FullCircle = 2 * Math.PI;

        private readonly double horizontalAngle;
        private readonly double verticalAngle;

        /// <summary>
        /// Both angles zero.
        /// </summary>
        public static readonly SphericalAngles Empty = new SphericalAngles(0d, 0d);

        public SphericalAngles(double horizontalAngle, double verticalAngle)
        {
            this.horizontalAngle = horizontalAngle;
            this.verticalAngle = verticalAngle;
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
        /// The angles moved by the given steps.
        /// </summary>
        public static SphericalAngles Add(SphericalAngles angles, double horizontalAngle, double verticalAngle)
        {
            return new SphericalAngles(angles.HorizontalAngle + horizontalAngle, angles.VerticalAngle + verticalAngle);
        }

        /// <summary>
        /// Whether the vertical angle, taken into [0, 2π), lies in the face 1 limits or in the face 2
        /// limits (both ends included).
        /// </summary>
        public static bool InsideVerticalAngleLimits(double verticalAngle, double minLimit, double maxLimit, double minLimitF2, double maxLimitF2)
        {
            var normalized = verticalAngle % FullCircle;
            if (normalized < 0)
                normalized += FullCircle;

            return (normalized >= minLimit && normalized <= maxLimit)
                || (normalized >= minLimitF2 && normalized <= maxLimitF2);
        }

        /// <summary>
        /// Orders by the horizontal angle, then by the vertical angle.
        /// </summary>
        public int CompareTo(SphericalAngles other)
        {
            var result = horizontalAngle.CompareTo(other.horizontalAngle);
            return result != 0 ? result : verticalAngle.CompareTo(other.verticalAngle);
        }

        public bool Equals(SphericalAngles other)
        {
            return horizontalAngle.Equals(other.horizontalAngle) && verticalAngle.Equals(other.verticalAngle);
        }

        public override bool Equals(object obj)
        {
            return obj is SphericalAngles && Equals((SphericalAngles)obj);
        }

        public override int GetHashCode()
        {
            return horizontalAngle.GetHashCode() ^ (verticalAngle.GetHashCode() * 397);
        }

        public static bool operator ==(SphericalAngles left, SphericalAngles right)
        {
            return left.Equals(right);
        }

        public static bool operator !=(SphericalAngles left, SphericalAngles right)
        {
            return !left.Equals(right);
        }

        public override string ToString()
        {
            return string.Format("Hz={0} V={1}", horizontalAngle, verticalAngle);
        }
    }
}
