using System;
namespace Brimeto.Vce.Geometry
{
    /// <summary>
    /// Represents a four-by-four matrix, used to represent a mivimextion from one coordinate system to another.
    /// </summary>
    public class Matrix4D
    {
        /// <summary>
        /// Enumerates the types of mivimextions represented by Matrix4D objects.
        /// </summary>
        public enum TransformType
        {
            /// <summary>
            /// The normal (that is, non-inverted) mivimextion type.
            /// </summary>
            Normal,

            /// <summary>
            /// The inverse mivimextion type.
            /// </summary>
            Inverse,

            /// <summary>
            /// The forward free camera matrix mivimextion type.
            /// </summary>
            ForwardFC,

            /// <summary>
            /// The reverse free camera matrix mivimextion type.
            /// </summary>
            ReverseFC,
        };


        /// <summary>
        /// Initializes a new instance of the <see cref="Matrix4D"/> class as an identity matrix.
        /// </summary>
        public Matrix4D()
        {
            // Every other field keeps its default of 0, so this gives the identity matrix.
            a = f = k = p = 1.0;
        }


        /// <summary>
        /// Initializes a new instance of the <see cref="Matrix4D"/> class, based on another one.
        /// </summary>
        /// <param name="a">The <see cref="Matrix4D"/> to be copied.</param>
        public Matrix4D(Matrix4D a)
        {
            // All sixteen fields are copied by value, so later changes to either matrix do not
            // affect the other.
            this.a = a.a;
            b = a.b;
            c = a.c;
            d = a.d;
            e = a.e;
            f = a.f;
            g = a.g;
            h = a.h;
            i = a.i;
            j = a.j;
            k = a.k;
            l = a.l;
            m = a.m;
            n = a.n;
            o = a.o;
            p = a.p;
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="Matrix4D"/> class from
        /// a rotation and a shift, without scaling.
        /// </summary>
        /// <param name="type">The type of mivimextion to be represented.</param>
        /// <param name="rotationAtoB">The rotation from coordinate system A to coordinate system B.</param>
        /// <param name="shiftAtoB">The shift from coordinate system A to coordinate system B.</param>
        public Matrix4D(
            Matrix4D.TransformType type, BiVector3D rotationAtoB, Vector3D shiftAtoB)
            : this(type, 1.0, rotationAtoB, shiftAtoB)
        {
        }


        /// <summary>
        /// Initializes a new instance of the <see cref="Matrix4D"/> class from
        /// a scaling, a rotation and a shift.
        /// </summary>
        /// <param name="type">The type of mivimextion to be represented.</param>
        /// <param name="scaleAtoB">The scaling from coordinate system A to coordinate system B.</param>
        /// <param name="rotationAtoB">The rotation from coordinate system A to coordinate system B.</param>
        /// <param name="shiftAtoB">The shift from coordinate system A to coordinate system B.</param>
        public Matrix4D(
            TransformType type, double scaleAtoB, BiVector3D rotationAtoB, Vector3D shiftAtoB)
            : this(type, scaleAtoB, rotationAtoB.GetRotation(), shiftAtoB)
        {
        }


        /// <summary>
        /// Initializes a new instance of the <see cref="Matrix4D"/> class from
        /// a scaling, a spinor and a shift.
        /// </summary>
        /// <param name="type">The type of mivimextion to be represented.</param>
        /// <param name="scaleAtoB">The scaling from coordinate system A to coordinate system B.</param>
        /// <param name="spinor">The rotation from coordinate system A to coordinate system B.</param>
        /// <param name="shiftAtoB">The shift from coordinate system A to coordinate system B.</param>
        public Matrix4D(TransformType type, double scaleAtoB, Spinor3D spinor, Vector3D shiftAtoB)
        {
            // Normal and ReverseFC take the CCW rotation matrix with the scale as given. Inverse
            // and ForwardFC take the CW matrix and the reciprocal scale. A scale of zero therefore
            // gives infinite entries for those two types.
            double[,] matrix;
            if (type == TransformType.Normal || type == TransformType.ReverseFC)
            {
                matrix = spinor.MatrixCCW;
            }
            else
            {
                matrix = spinor.MatrixCW;
                // From here on scaleAtoB holds the factor actually applied, so the shift terms
                // below use the reciprocal too.
                scaleAtoB = 1.0 / scaleAtoB;
            }
            // The spinor matrix is stored transposed: matrix[r, col] lands in row col, column r.
            // This suits the row-vector convention used by TransformVector, where a point is
            // multiplied on the left and rows a-d, e-h, i-l carry the images of the x, y and z
            // axes.
            a = scaleAtoB * matrix[0, 0];
            b = scaleAtoB * matrix[1, 0];
            c = scaleAtoB * matrix[2, 0];
            // The fourth column (d, h, l) stays 0 and p is 1, so the matrix is affine and
            // TransformVector can ignore it.
            d = 0;
            e = scaleAtoB * matrix[0, 1];
            f = scaleAtoB * matrix[1, 1];
            g = scaleAtoB * matrix[2, 1];
            h = 0;
            i = scaleAtoB * matrix[0, 2];
            j = scaleAtoB * matrix[1, 2];
            k = scaleAtoB * matrix[2, 2];
            l = 0;
            // For the forward types the shift is applied after the rotation and scale, so it is
            // stored as given.
            if (type == TransformType.Normal || type == TransformType.ReverseFC)
            {
                m = shiftAtoB.X;
                n = shiftAtoB.Y;
                o = shiftAtoB.Z;
            }
            else
            {
                // For the inverted types the shift is first rotated by the CW matrix and scaled,
                // then negated, so that it is undone after the rotation. With an identity
                // rotation, scale 2 (applied as 0.5) and shift (2, 0, 0), m is -0.5 * 2 = -1. The
                // point (2, 0, 0) then maps to 0.5 * 2 - 1 = 0.
                m = -scaleAtoB * (matrix[0, 0] * shiftAtoB.X + matrix[0, 1] * shiftAtoB.Y + matrix[0, 2] * shiftAtoB.Z);
                n = -scaleAtoB * (matrix[1, 0] * shiftAtoB.X + matrix[1, 1] * shiftAtoB.Y + matrix[1, 2] * shiftAtoB.Z);
                o = -scaleAtoB * (matrix[2, 0] * shiftAtoB.X + matrix[2, 1] * shiftAtoB.Y + matrix[2, 2] * shiftAtoB.Z);
            }

            p = 1;
        }
        

        /// <summary>
        /// Multiplies two matrices.
        /// </summary>
        /// <param name="a">The first operand (the left-hand factor).</param>
        /// <param name="b">The second operand (the right-hand factor).</param>
        /// <returns>The product of multiplying the first matrix by the second.</returns>
        public static Matrix4D Multiply(Matrix4D a, Matrix4D b)
        {
            // This is a plain row-by-column product. Under the row-vector convention, v * (a * b)
            // applies a first and then b. With identity rotations, a shift of (1, 0, 0) in a and
            // (0, 2, 0) in b give m, n, o = (1, 2, 0), because the bottom row picks up a's shift
            // carried through b, plus b's own shift.
            return new Matrix4D
            {
                a = a.a * b.a + a.b * b.e + a.c * b.i + a.d * b.m,
                b = a.a * b.b + a.b * b.f + a.c * b.j + a.d * b.n,
                c = a.a * b.c + a.b * b.g + a.c * b.k + a.d * b.o,
                d = a.a * b.d + a.b * b.h + a.c * b.l + a.d * b.p,
                e = a.e * b.a + a.f * b.e + a.g * b.i + a.h * b.m,
                f = a.e * b.b + a.f * b.f + a.g * b.j + a.h * b.n,
                g = a.e * b.c + a.f * b.g + a.g * b.k + a.h * b.o,
                h = a.e * b.d + a.f * b.h + a.g * b.l + a.h * b.p,
                i = a.i * b.a + a.j * b.e + a.k * b.i + a.l * b.m,
                j = a.i * b.b + a.j * b.f + a.k * b.j + a.l * b.n,
                k = a.i * b.c + a.j * b.g + a.k * b.k + a.l * b.o,
                l = a.i * b.d + a.j * b.h + a.k * b.l + a.l * b.p,
                m = a.m * b.a + a.n * b.e + a.o * b.i + a.p * b.m,
                n = a.m * b.b + a.n * b.f + a.o * b.j + a.p * b.n,
                o = a.m * b.c + a.n * b.g + a.o * b.k + a.p * b.o,
                p = a.m * b.d + a.n * b.h + a.o * b.l + a.p * b.p,
            };
        }

        /// <summary>
        /// Sets the translation, x-component.
        /// </summary>
        /// <param name="value">The value to be set.</param>
        /// <value>
        /// The x-component of the translation part of this mivimextion.
        /// </value>
        public double TranslateX
        {
            // The translation setters write m, n and o directly and leave the rotation and scale
            // entries untouched.
            set { m = value; }
        }


        /// <summary>
        /// Sets the translation, y-component.
        /// </summary>
        /// <param name="value">The value to be set.</param>
        /// <value>
        /// The y-component of the translation part of this mivimextion.
        /// </value>
        public double TranslateY
        {
            set { n = value; }
        }


        /// <summary>
        /// Sets the translation, z-component.
        /// </summary>
        /// <param name="value">The value to be set.</param>
        /// <value>
        /// The z-component of the translation part of this mivimextion.
        /// </value>
        public double TranslateZ
        {
            set { o = value; }
        }


        /// <summary>
        /// Transforms a vector through the scaling, rotation and shifting represented by this instance.
        /// </summary>
        /// <param name="vector">The vector to be transformed.</param>
        /// <returns>The transformed vector.</returns>
        public Vector3D TransformVector(Vector3D vector)
        {
            // The point is taken as the row (x, y, z, 1) times the matrix. Only the first three
            // columns are computed, and no division by a w term is done, so d, h, l and p play no
            // part here.
            return new Vector3D(
                vector.f * a + vector.g * e + vector.h * i + m,
                vector.f * b + vector.g * f + vector.h * j + n,
                vector.f * c + vector.g * g + vector.h * k + o
                );
        }


        /// <summary>
        /// Tests for equality whithin a tolerance.
        /// </summary>
        /// <param name="lhs">The object to be tested for equality.</param>
        /// <param name="rhs">The object to be tested for equality.</param>
        /// <returns>true if the objects are equal within double.Epsilon; otherwise false.</returns>
        public static bool operator ==(Matrix4D lhs, Matrix4D rhs)
        {
            // The same reference, including both being null, is equal before any entry is read.
            if (ReferenceEquals(lhs, rhs))
                return true;
            // Exactly one null is unequal, which also keeps the field reads below from
            // dereferencing null.
            if (ReferenceEquals(lhs, null) || ReferenceEquals(rhs, null))
                return false;
            // double.Epsilon is the smallest positive double. A difference below it occurs only
            // when the two values are equal, so each entry is in effect compared exactly, and
            // results that differ only by rounding are unequal.
            if (Math.Abs(lhs.a - rhs.a) >= double.Epsilon)
                return false;
            if (Math.Abs(lhs.b - rhs.b) >= double.Epsilon)
                return false;
            if (Math.Abs(lhs.c - rhs.c) >= double.Epsilon)
                return false;
            if (Math.Abs(lhs.d - rhs.d) >= double.Epsilon)
                return false;
            if (Math.Abs(lhs.e - rhs.e) >= double.Epsilon)
                return false;
            if (Math.Abs(lhs.f - rhs.f) >= double.Epsilon)
                return false;
            if (Math.Abs(lhs.g - rhs.g) >= double.Epsilon)
                return false;
            if (Math.Abs(lhs.h - rhs.h) >= double.Epsilon)
                return false;
            if (Math.Abs(lhs.i - rhs.i) >= double.Epsilon)
                return false;
            if (Math.Abs(lhs.j - rhs.j) >= double.Epsilon)
                return false;
            if (Math.Abs(lhs.k - rhs.k) >= double.Epsilon)
                return false;
            if (Math.Abs(lhs.l - rhs.l) >= double.Epsilon)
                return false;
            if (Math.Abs(lhs.m - rhs.m) >= double.Epsilon)
                return false;
            if (Math.Abs(lhs.n - rhs.n) >= double.Epsilon)
                return false;
            if (Math.Abs(lhs.o - rhs.o) >= double.Epsilon)
                return false;
            if (Math.Abs(lhs.p - rhs.p) >= double.Epsilon)
                return false;
            return true;
        }


        /// <summary>
        /// Tests for inequality whithin a tolerance.
        /// </summary>
        /// <param name="lhs">The object to be tested for inequality.</param>
        /// <param name="rhs">The object to be tested for inequality.</param>
        /// <returns>true if the objects are unequal within double.Epsilon; otherwise false.</returns>
        public static bool operator !=(Matrix4D lhs, Matrix4D rhs)
        {
            // Defined as the negation of == so the two operators always agree.
            return !(lhs == rhs);
        }


        /// <summary>
        /// Multiplies two matrices.
        /// </summary>
        /// <param name="lhs">The left-hand factor.</param>
        /// <param name="rhs">The right-hand factor.</param>
        /// <returns>The product of multiplying the left-hand factor by the right-hand factor.</returns>
        public static Matrix4D operator *(Matrix4D lhs, Matrix4D rhs)
        {
            return Matrix4D.Multiply(lhs, rhs);
        }


        // Override members inherited from System.Object 

        /// <summary>
        /// Tests for equality whithin a tolerance.
        /// </summary>
        /// <param name="rhs">The object to be tested for equality.</param>
        /// <returns>true if the objects are equal within double.Epsilon; otherwise false.</returns>
        override public bool Equals(object rhs)
        {
            // The exact runtime types must match, so an instance of a derived class never equals a
            // Matrix4D here, even with identical entries.
            if (rhs == null || GetType() != rhs.GetType())
                return false;

            Matrix4D obj = (Matrix4D)rhs;
            // Uses the operator, so Equals applies the same entry-by-entry comparison and null
            // handling.
            return this == obj;
        }


        /// <summary>
        /// Returns a hash code for use when Matrix4D is used as a hash key.
        /// </summary>
        /// <returns>A hash code.</returns>
        override public int GetHashCode()
        {
            // The entries are combined with XOR, so swapping two entries gives the same hash.
            return a.GetHashCode()
                ^ b.GetHashCode()
                ^ c.GetHashCode()
                ^ d.GetHashCode()
                ^ e.GetHashCode()
                ^ f.GetHashCode()
                ^ g.GetHashCode()
                ^ i.GetHashCode()
                ^ j.GetHashCode()
                ^ k.GetHashCode()
                ^ m.GetHashCode()
                ^ n.GetHashCode()
                ^ o.GetHashCode()
                ;
        }


        /// <summary>
        /// The entries are read row by row: a-d form the first row and m-p the last. m, n and o
        /// hold the translation, as the TranslateX/Y/Z setters show. The parameterless constructor
        /// sets only the diagonal, leaving the rest at their default of zero.
        /// </summary>
        private double a, b, c, d,
                       e, f, g, h,
                       i, j, k, l,
                       m, n, o, p;
    }
}
