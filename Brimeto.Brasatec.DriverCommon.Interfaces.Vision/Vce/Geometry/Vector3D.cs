/*
 * Provides a mutable three-component vector with arithmetic operators, dot and cross products,
 * normalisation and the angle between two vectors. A NaN in any component marks a vector as not 3D
 * and not valid. GetDirection returns all NaN for zero or NaN input. The static helpers take
 * IVector3D, so the same dot, outer-product, magnitude and equality code also serves SpinorDual3D
 * and the Spinor3D and BiVector3D operands of the & operators.
 */
using System;
using Brimeto.Geodetic.Math;

namespace Brimeto.Vce.Geometry
{
    public struct Vector3D : IVector3D
    {
        public double f;
        public double g;
        public double h;

        /// <summary>
        /// Right-handed cross product: (1,0,0) with (0,1,0) gives (0,0,1). Neither ref argument is
        /// modified.
        /// </summary>
        public static Vector3D CrossProduct(ref Vector3D vector1, ref Vector3D vector2)
        {
            return new Vector3D(
                vector1.g*vector2.h - vector1.h*vector2.g,
                vector1.h*vector2.f - vector1.f*vector2.h,
                vector1.f*vector2.g - vector1.g*vector2.f
            );
        }

        public static double DotProduct(ref Vector3D vector1, ref Vector3D vector2)
        {
            return vector1.f*vector2.f + vector1.g*vector2.g + vector1.h*vector2.h;
        }

        public bool Is3D
        {
            get
            {
                return !double.IsNaN(f) && !double.IsNaN(g) && !double.IsNaN(h);
            }
        }

        public Vector Vector
        {
            get { return new Vector(new[] { f, g, h }); }
        }

        public static Vector3D operator -(Vector3D vector)
        {
            return new Vector3D(-vector.f, -vector.g, -vector.h);
        }

        public static Vector3D operator -(Vector3D lhs, Vector3D rhs)
        {
            return new Vector3D(lhs.f - rhs.f, lhs.g - rhs.g, lhs.h - rhs.h);
        }

        public static Vector3D operator +(Vector3D lhs, Vector3D rhs)
        {
            return new Vector3D(lhs.f + rhs.f, lhs.g + rhs.g, lhs.h + rhs.h);
        }

        /// <summary>
        /// Gives the full dot product only when both vectors are free of NaN. Otherwise only the f
        /// and g terms are summed, so (1,2,NaN) * (3,4,5) gives 11 rather than NaN.
        /// </summary>
        public static double operator *(Vector3D lhs, Vector3D rhs)
        {
            return (lhs.Is3D && rhs.Is3D)
                       ? DotProduct(ref lhs, ref rhs)
                       : lhs.f*rhs.f + lhs.g*rhs.g;
        }

        public static Vector3D operator ^(Vector3D lhs, Vector3D rhs)
        {
            return CrossProduct(ref lhs, ref rhs);
        }

        public static Matrix operator %(Vector3D lhs, Vector3D rhs)
        {
            return lhs.Vector%rhs.Vector;
        }

        public static Vector3D operator *(double lhs, Vector3D rhs)
        {
            return new Vector3D(lhs * rhs.f, lhs * rhs.g, lhs * rhs.h);
        }

        public static Vector3D operator *(Vector3D lhs, double rhs)
        {
            return new Vector3D(lhs.f*rhs, lhs.g*rhs, lhs.h*rhs);
        }

        /// <summary>
        /// Multiplies by the reciprocal. A zero scalar makes it infinite, so nonzero components
        /// become infinite and zero components become NaN.
        /// </summary>
        public static Vector3D operator /(Vector3D vector, double scalar)
        {
            double fraction = 1/scalar;
            return new Vector3D(vector.f*fraction, vector.g*fraction, vector.h*fraction);
        }

        /// <summary>
        /// The scalar part is the dot product from *, and the second part is OuterProduct(rhs,
        /// lhs), which equals lhs cross rhs. For example, (1,0,0) &amp; (0,1,0) gives 0 and
        /// (0,0,1).
        /// </summary>
        public static Spinor3D operator &(Vector3D lhs, Vector3D rhs)
        {
            return new Spinor3D(lhs * rhs, Vector3D.OuterProduct(rhs, lhs));
        }

        /// <summary>
        /// Treats the bivector's X, Y and Z like vector components: the vector part is
        /// OuterProduct(lhs, rhs) and the trivector is their inner product.
        /// </summary>
        public static SpinorDual3D operator &(Vector3D lhs, BiVector3D rhs)
        {
            return new SpinorDual3D(Vector3D.OuterProduct(lhs, rhs), Vector3D.InnerProduct(lhs, rhs));
        }

        /// <summary>
        /// Matches SpinorDual3D's &amp; with a zero trivector: lhs scaled by rhs.scalar plus
        /// OuterProduct(lhs, rhs), with the inner product against rhs's components as the
        /// trivector.
        /// </summary>
        public static SpinorDual3D operator &(Vector3D lhs, Spinor3D rhs)
        {
            double[] outer = Vector3D.OuterProduct(lhs, rhs);
            return new SpinorDual3D(
                // Note: Scalar to Vector grade and Vector to Trivector grade.
                (lhs.f * rhs.scalar + outer[0]),
                (lhs.g * rhs.scalar + outer[1]),
                (lhs.h * rhs.scalar + outer[2]),
                Vector3D.InnerProduct(lhs, rhs)
                );
        }

        public Vector3D(double f, double g, double h)
        {
            this.f = f;
            this.g = g;
            this.h = h;
        }

        /// <summary>
        /// Reads the first three elements. A shorter array throws IndexOutOfRangeException, and
        /// null throws NullReferenceException.
        /// </summary>
        public Vector3D(double[] values) : this(values[0], values[1], values[2])
        {
        }

        public double X
        {
            get { return this.f; }
        }

        public double Y
        {
            get { return this.g; }
        }

        public double Z
        {
            get { return this.h; }
        }

        public bool IsValid
        {
            get { return Vector3D.Valid(this); }
        }

        public double Magnitude
        {
            get
            {
                return Vector3D.GetMagnitude(this);
            }
        }

        /// <summary>
        /// Unit vector from GetDirection; a zero or NaN vector yields all-NaN components.
        /// </summary>
        public Vector3D Direction
        {
            get
            {
                return new Vector3D(Vector3D.GetDirection(this));
            }
        }

        public BiVector3D Dual
        {
            get
            {
                return new BiVector3D(this.f, this.g, this.h);
            }
        }

        public override bool Equals(object comparison)
        {
            if (!(comparison is Vector3D))
            {
                return false;
            }
            return Vector3D.Equals(this, (IVector3D)comparison);
        }

        public override int GetHashCode()
        {
            return base.GetHashCode() + this.f.GetHashCode() + this.g.GetHashCode() + this.h.GetHashCode();
        }

        /// <summary>
        /// Both inputs are normalised, the cross magnitude serves as the sine and the dot as the
        /// cosine, and Atan2 turns them into an angle in [0, π] that scales the unit dual of the
        /// cross product. For example, (1,0,0) into (0,1,0) gives dot 0, cross (0,0,1) and angle
        /// π/2.
        /// </summary>
        public static BiVector3D AngleBetween(Vector3D fromVec, Vector3D intoVec)
        {
            const double tolerance = 2.220446049250313e-16;
            double magnitude;
            Vector3D fromDir = fromVec.Direction;
            Vector3D intoDir = intoVec.Direction;
            double dot = fromDir * intoDir;
            Vector3D cross = fromDir ^ intoDir;
            magnitude = cross.Magnitude;

            // Only inputs that point the same way return BiVector3D.Zero early. Opposite
            // directions, with dot near -1, go on to Atan2.
            if (System.Math.Abs(magnitude) < tolerance)
            {
                if ((System.Math.Abs((dot) - 1.0) < tolerance))
                {
                    return BiVector3D.Zero;
                }
            }

            double angle = System.Math.Atan2(magnitude, dot);
            BiVector3D dualCross = cross.Dual;
            BiVector3D dualCrossDir = dualCross.Direction;
            return angle * dualCrossDir;
        }

        public override string ToString()
        {
            return string.Format("Vector:{0}, {1}, {2}", this.f, this.g, this.h);
        }

        public static bool Valid(IVector3D vector)
        {
            return !double.IsNaN(vector.X) && !double.IsNaN(vector.Y) && !double.IsNaN(vector.Z);
        }

        /// <summary>
        /// Compares each component through DoubleComparer at tolerance 1e-12, so any two IVector3D
        /// implementations can be compared with each other.
        /// </summary>
        public static bool Equals(IVector3D vec1, IVector3D vec2)
        {
            const double tolerance = 1.0e-12;
            return DoubleComparer.Equals(vec1.X, vec2.X, tolerance: tolerance) &&
                   DoubleComparer.Equals(vec1.Y, vec2.Y, tolerance: tolerance) &&
                   DoubleComparer.Equals(vec1.Z, vec2.Z, tolerance: tolerance);
        }

        public static Vector3D Zero
        {
            get { return new Vector3D(0.0, 0.0, 0.0); }
        }

        public static Vector3D Invalid
        {
            get { return new Vector3D(double.NaN, double.NaN, double.NaN); }
        }

        public static double InnerProduct(IVector3D vector1, IVector3D vector2)
        {
            return vector1.X * vector2.X + vector1.Y * vector2.Y + vector1.Z * vector2.Z;
        }

        /// <summary>
        /// Returns vector2 cross vector1, the reverse of CrossProduct's order: (1,0,0), (0,1,0)
        /// gives (0,0,-1).
        /// </summary>
        public static double[] OuterProduct(IVector3D vector1, IVector3D vector2)
        {
            return new[] { vector1.Z * vector2.Y - vector1.Y * vector2.Z, vector1.X * vector2.Z - vector1.Z * vector2.X, vector1.Y * vector2.X - vector1.X * vector2.Y };
        }

        public static double GetMagnitude(IVector3D vector)
        {
            return System.Math.Sqrt(InnerProduct(vector, vector));
        }

        /// <summary>
        /// For example, (3,0,4) has magnitude 5 and gives (0.6, 0, 0.8).
        /// </summary>
        public static double[] GetDirection(IVector3D vector)
        {
            double magnitude = GetMagnitude(vector);
            // The loop runs at most once and acts as a breakable block. A NaN magnitude skips it
            // and a magnitude at or below double.Epsilon breaks out; both cases fall through to
            // the all-NaN result.
            while (!double.IsNaN(magnitude))
            {
                if (magnitude > double.Epsilon)
                {
                    double invMag = 1.0 / magnitude;
                    return new[] { invMag * vector.X, invMag * vector.Y, invMag * vector.Z };
                }
                break;
            }
            return new double[] { double.NaN, double.NaN, double.NaN };
        }
    }
}
