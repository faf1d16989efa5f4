namespace Brimeto.Brasatec.Interfaces.Utilities.Point
{
    /// <summary>
    /// A point given by its angles (radians) and its slope distance (metres).
    /// </summary>
    public class Spherical3DPoint : I3DPoint
    {
        public Spherical3DPoint(double horizontalAngle, double verticalAngle, double slopeDistance)
        {
            HorizontalAngle = horizontalAngle;
            VerticalAngle = verticalAngle;
            SlopeDistance = slopeDistance;
        }

        public double HorizontalAngle { get; private set; }

        public double VerticalAngle { get; private set; }

        public double SlopeDistance { get; private set; }
    }
}
