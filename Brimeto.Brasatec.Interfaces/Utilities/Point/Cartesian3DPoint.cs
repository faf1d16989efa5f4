using System;

namespace Brimeto.Brasatec.Interfaces.Utilities.Point
{
    /// <summary>
    /// A point given by its Cartesian coordinates.
    /// </summary>
    public class Cartesian3DPoint : ICartesian3DPoint
    {
        public Cartesian3DPoint(double x, double y, double z)
        {
            X = x;
            Y = y;
            Z = z;
        }

        public Cartesian3DPoint(ICartesian3DPoint coordinates)
        {
            if (coordinates == null)
                throw new ArgumentNullException("coordinates");
            X = coordinates.X;
            Y = coordinates.Y;
            Z = coordinates.Z;
        }

        public double X { get; private set; }

        public double Y { get; private set; }

        public double Z { get; private set; }
    }
}
