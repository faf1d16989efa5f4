/*
 * Holds a vector part (f, g, h) and a separate trivector coefficient, and exposes the vector part
 * through IVector3D so Vector3D's static helpers work on it directly. Equality compares all four
 * parts within a tolerance. The & operator multiplies by a Spinor3D to give another SpinorDual3D.
 */
using System;
using Brimeto.Geodetic.Math;

namespace Brimeto.Vce.Geometry
{
    public class SpinorDual3D : IVector3D
    {
        /// <summary>
        /// f, g and h are the vector components returned by X, Y and Z; triVector is kept apart
        /// from them.
        /// </summary>
        public double f;
        public double g;
        public double h;
        public double triVector;

        public SpinorDual3D(double f, double g, double h, double triVector)
        {
            this.f = f;
            this.g = g;
            this.h = h;
            this.triVector = triVector;
        }

        /// <summary>
        /// Reads only the first three elements; a shorter array throws IndexOutOfRangeException.
        /// </summary>
        public SpinorDual3D(double[] values, double triVector) : this(values[0], values[1], values[2], triVector)
        {
        }

        public double TriVector
        {
            get { return this.triVector; }
        }

        public Vector3D Vector
        {
            get { return new Vector3D(this.f, this.g, this.h); }
        }

        public override bool Equals(object comparison)
        {
            SpinorDual3D spinor = comparison as SpinorDual3D;
            if (spinor == null) // note: (comparison is SpinorDual3D) will check for null as well...
                return false;

            // The vector parts go through Vector3D.Equals and the trivector through
            // DoubleComparer, both at tolerance 1e-12.
            return Vector3D.Equals(this, (IVector3D)comparison)
                   && DoubleComparer.Equals(this.triVector, spinor.triVector, tolerance: 1.0e-12);
        }

        public override int GetHashCode()
        {
            return this.f.GetHashCode() +
                   this.g.GetHashCode() + this.h.GetHashCode() +
                   this.triVector.GetHashCode();
        }

        /// <summary>
        /// The vector part is lhs scaled by rhs.Scalar, minus lhs's trivector times rhs's f, g, h,
        /// plus OuterProduct(lhs, rhs), which equals rhs cross lhs. For example, lhs (1,0,0) with
        /// trivector 0 and rhs with scalar 2 and f, g, h (0,0,1) gives outer (0,1,0) and a result
        /// of (2,1,0) with trivector 0.
        /// </summary>
        public static SpinorDual3D operator &(SpinorDual3D lhs, Spinor3D rhs)
        {
            double[] outer = Vector3D.OuterProduct(lhs, rhs);
            return new SpinorDual3D(
                // Note: Scalar to Vector grade and Vector to Trivector grade.
                (lhs.f*rhs.Scalar - lhs.TriVector*rhs.f) + outer[0],
                (lhs.g*rhs.Scalar - lhs.TriVector*rhs.g) + outer[1],
                (lhs.h*rhs.Scalar - lhs.TriVector*rhs.h) + outer[2],
                lhs.TriVector*rhs.Scalar + Vector3D.InnerProduct(lhs, rhs)
                );
        }

        public override string ToString()
        {
            return string.Format("{0}, TriVector:{1}", this.Vector, this.TriVector);
        }

        #region IVector3D Members

        public double X
        {
            get { return f; }
        }

        public double Y
        {
            get { return g; }
        }

        public double Z
        {
            get { return h; }
        }

        #endregion
    }
}
