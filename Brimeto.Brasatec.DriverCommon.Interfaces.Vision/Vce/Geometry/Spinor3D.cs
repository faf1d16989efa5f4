using System;

namespace Brimeto.Vce.Geometry
{
	/// <summary>
	/// Encapsulates a 3D spinor, a hypercomplex number with one scalar	and three
	/// bivector components. Spinors can be used to rotate vectors and represent
	/// the orientation of rectangular bodies such as an imaging plane or an
	/// XYZ coordinate frame.
	/// </summary>
	/// <description>
	/// <p class="dd_p">
	/// Spinors are isomorphic to quaternions. Spinors can be used to rotate vectors and represent
	/// the orientation of rectangular bodies such as an imaging plane or an
	/// XYZ coordinate frame. Additional remarks follow.
	/// </p>
	/// <p class="dd_p">
	/// Algebraically, spinors can be thought of as an intermediate
	/// type between scalars and rotators. They are roots of the two sided direction cosine
	/// matrices describing their corresponding rotators. Rotators are row operands on vector
	/// columns, R &lt;V&gt;, and spinors are pre and post multipliers S * V * S ~, where
	/// tilde represents reverse or inverse.
	/// </p>
	/// <p class="dd_p">
	/// Geometrically, spinors represent linear manifolds compatible and incompatible with,
	/// or orthogonal to, the star operator a specific orthogonal rotator basis. See the
	/// other Vce classes below.
	/// </p>
	/// <p class="dd_p">
	/// Representing the orientation of bodies, three distinct spinor
	/// coordinates are used. Separately, the orientation of each of three orthogonal axes
	/// must be uniquely determined. Included in this class are methods to add or subtract
	/// rotations from a spinor. These provide for rectifying internal rotation for
	/// mechanical misalignments or external rotation due to pointing.
	/// </p>
	/// </description>
	public partial struct Spinor3D : IVector3D
	{
		#region Public Constructors

		/// <overloads>
		/// Overloaded. Constructs an object.
		/// </overloads>
		/// <summary>
		/// Initializes a new instance by copying another spinor.
		/// </summary>
		/// <param name="spinor">
		/// The spinor to copy.
		/// </param>
		public Spinor3D(Spinor3D spinor)
			: this(spinor.scalar, spinor.f, spinor.g, spinor.h)
		{
		}
		/// <summary>
		/// Initializes a new instance of the <see cref="Spinor3D"/> struct.
		/// </summary>
		/// <param name="scalar">The scalar.</param>
		/// <param name="f">The f component.</param>
		/// <param name="g">The g component.</param>
		/// <param name="h">The h component.</param>
		public Spinor3D(double scalar, double f, double g, double h)
		{
			// Components are stored as given; nothing here normalizes to unit magnitude.
			this.scalar = scalar;
			this.f = f;
			this.g = g;
			this.h = h;
		}
		/// <summary>
		/// Initializes a new instance of the <see cref="Spinor3D"/> struct.
		/// </summary>
		/// <param name="scalar">The scalar.</param>
		/// <param name="values">The values.</param>
		public Spinor3D(double scalar, double[] values)
			: this(scalar, values[0], values[1], values[2])
		{
		}

		/// <summary>
		/// Initializes a new instance of the <see cref="Spinor3D"/> struct.
		/// </summary>
		/// <param name="biVector">The bi vector.</param>
		public Spinor3D(BiVector3D biVector) : this(Exponential(0.5 * biVector))
		{
		}

		/// <summary>
		/// Initializes a new instance of the <see cref="Spinor3D"/> struct.
		/// </summary>
		/// <param name="scalar">The scalar.</param>
		/// <param name="biVector">The bi vector.</param>
		public Spinor3D(double scalar, BiVector3D biVector)
			: this(scalar, biVector.f, biVector.g, biVector.h)
		{
		}

		#endregion

		#region Public Properties

		/// <summary>
		/// Gets or sets the scalar.
		/// </summary>
		/// <value>The scalar.</value>
		public double Scalar
		{
			get
			{
				return scalar;
			}
			set
			{
				scalar = value;
			}
		}
		/// <summary>
		/// Gets the bi vector.
		/// </summary>
		/// <value>The bi vector.</value>
		public BiVector3D BiVector
		{
			get
			{
				// A new BiVector3D is built from f, g and h on each access, so changing it does
				// not change the spinor.
				return new BiVector3D(f, g, h);
			}
		}
		/// <summary>
		/// Indicates whether the Spinor3D object is valid in that no
		/// components of the object are undefined.
		/// </summary>
		public bool IsValid
		{
			get
			{
				// The scalar is checked here; the f, g and h components are checked through
				// Vector3D.Valid.
				return !double.IsNaN(scalar) && Vector3D.Valid(this);
			}
		}
		/// <summary>
		/// Returns the reverse of the spinor.
		/// </summary>
		/// <description>
		/// <p class="dd_p">
		/// <strong>Reverse </strong>is a class method of the Spinor class. It interprets
		/// this object as a 3D swap of orthogonal axes without the mirroring.
		/// Further description of the use of this class method within the BRASATEC
		/// environment.
		/// </p>
		/// <p class="dd_p">
		/// If S = scalar + BiVector, then its Reverse is scalar - BiVector.
		/// </p>
		/// </description>
		/// <returns>
		/// A Spinor3D containing the reverse as represented by Reverse (~).
		/// </returns>
		/// <remarks>
		/// <p class="dd_p">
		/// <strong><em>Prerequisites</em></strong>
		/// </p>
		/// <p class="dd_p">
		/// The Spinor3D object is valid.
		/// </p>
		/// </remarks>
		/// <snippet path="//Examples/SpinorExamples.cs" region="Reverse" lang="CS" />
		public Spinor3D Reverse
		{
			get
			{
				// Negating the bivector part gives the reverse. For a unit spinor this is its
				// inverse, which is what makes the S~ & v & S sandwich a rotation.
				return new Spinor3D(scalar, -f, -g, -h);
			}
		}
		/// <summary>
		/// Returns the matrix representation for converting objects in the counter clockwise
		/// direction.
		/// </summary>
		/// <returns>
		/// A 3x3 matrix of doubles containing the direction cosines in orthogonal right handed rectangular
		/// coordinate systems in which the X coordinate axis is rotated toward the Y coordinate
		/// axis about the Z coordinate axis and returning through the XY plane.
		/// </returns>
		/// <remarks>
		/// <p class="dd_p">
		/// <strong><em>Prerequisites</em></strong>
		/// </p>
		/// <p class="dd_p">
		/// The Spinor3D object is valid.
		/// </p>
		/// </remarks>
		/// <snippet path="//Examples/SpinorExamples.cs" region="MatrixCCW" lang="CS" />
		public double[,] MatrixCCW
		{
			get
			{
				// Reversing flips the sign of every scalar-times-bivector term and keeps every
				// bivector-times-bivector term. The result is exactly the transpose of MatrixCW.
				return Reverse.MatrixCW;
			}
		}
		/// <summary>
		/// Returns the matrix representation for converting objects in the clockwise
		/// direction.
		/// </summary>
		/// <returns>
		/// A 3x3 matrix of doubles containing the direction cosines in orthogonal left handed rectangular
		/// coordinate systems in which the X coordinate axis is rotated toward the Y coordinate
		/// axis about the Z coordinate axis and returning through the XY plane.
		/// </returns>
		/// <remarks>
		/// <p class="dd_p">
		/// <strong><em>Prerequisites</em></strong>
		/// </p>
		/// <p class="dd_p">
		/// The Spinor3D object is valid.
		/// </p>
		/// </remarks>
		/// <snippet path="//Examples/SpinorExamples.cs" region="MatrixCCW" lang="CS" />
		public double[,] MatrixCW
		{
			get
			{
				double[,] array = new double[3, 3];
				// An invalid spinor yields the identity matrix rather than NaN entries or an
				// exception.
				if (!IsValid)
				{
					array[0, 0] = 1.0;
					array[0, 1] = 0.0;
					array[0, 2] = 0.0;
					array[1, 0] = 0.0;
					array[1, 1] = 1.0;
					array[1, 2] = 0.0;
					array[2, 0] = 0.0;
					array[2, 1] = 0.0;
					array[2, 2] = 1.0;
					return array;
				}
				// For a unit spinor the matrix is orthonormal. For a non-unit spinor every entry
				// is scaled by the squared magnitude. The spinor (1, 0, 0, 0) gives the identity.
				double scalarSquared = scalar * scalar;
				double fSquared = f * f;
				double gSquared = g * g;
				double hSquared = h * h;
				double scalarF = scalar * f;
				double scalarG = scalar * g;
				double scalarH = scalar * h;
				double fg = f * g;
				double fh = f * h;
				double gh = g * h;
				// Diagonal terms: scalar² plus the own axis squared, minus the other two squared.
				array[0, 0] = scalarSquared + fSquared - gSquared - hSquared;
				// Each pair of mirrored off-diagonal entries differs only in the sign of the
				// scalar-times-bivector term.
				array[0, 1] = 2.0 * (fg + scalarH);
				array[0, 2] = 2.0 * (fh - scalarG);
				array[1, 0] = 2.0 * (fg - scalarH);
				array[1, 1] = scalarSquared - fSquared + gSquared - hSquared;
				array[1, 2] = 2.0 * (gh + scalarF);
				array[2, 0] = 2.0 * (fh + scalarG);
				array[2, 1] = 2.0 * (gh - scalarF);
				array[2, 2] = scalarSquared - fSquared - gSquared + hSquared;
				return array;
			}
		}

		#endregion

		#region Public Methods

		/// <summary>
		/// Returns the hash code.
		/// </summary>
		/// <returns>
		/// A hash code for the current Object.
		/// </returns>
		public override int GetHashCode()
		{
			return base.GetHashCode() + scalar.GetHashCode() + f.GetHashCode() + g.GetHashCode() + h.GetHashCode();
		}
		/// <summary>
		/// Returns the magnitude of a spinor.
		/// </summary>
		/// <returns>
		/// A double.
		/// </returns>
		/// <remarks>
		/// <p class="dd_p">
		/// <strong><em>Prerequisites</em></strong>
		/// </p>
		/// <p class="dd_p">
		/// The Spinor3D object is valid.
		/// </p>
		/// </remarks>
		public double Magnitude
		{
			get
			{
				// The magnitude is the square root of scalar² plus the inner product of the
				// bivector part with itself.
				return Math.Sqrt(scalar * scalar + Vector3D.InnerProduct(this, this));
			}
		}
		/// <summary>
		/// Return the angle of the spinor as the angle of the logarithm of the spinor.
		/// </summary>
		/// <returns>
		/// A BiVector3D.
		/// </returns>
		public BiVector3D GetAngle()
		{
			// The factor 2 undoes the half angle taken by the Spinor3D(BiVector3D) constructor, so
			// a round trip returns the original angle.
			return 2.0 * Logarithm().BiVector;
		}

		/// <summary>
		/// Returns a spinor representing a rotation given by the BiVector
		/// encoded angle.
		/// </summary>
		/// <param name="biVector">
		/// The BiVector encoding the angle (in radians) and orientation of the rotation.
		/// </param>
		/// <returns>
		/// A Spinor3D.
		/// </returns>
		/// <snippet path="//Examples/SpinorExamples.cs" region="Exponential" lang="CS" />
		public static Spinor3D Exponential(BiVector3D biVector)
		{
			double num = biVector.Magnitude;
			// Below the smallest normal double the division would blow up, so the identity spinor
			// (1, 0, 0, 0) is returned instead.
			if (num < 2.2250738e-308)
			{
				return new Spinor3D(1.0, BiVector3D.Zero);
			}
			// The result is cos|B| + sin|B| B/|B|, which has unit magnitude. For B = (0, 0, Pi /
			// 4) it gives (0.707, 0, 0, 0.707).
			return new Spinor3D(Math.Cos(num), 1.0 / num * Math.Sin(num) * biVector);
		}

		/// <summary>
		/// Rotates a vector by the spinor in the counter clockwise
		/// direction.
		/// </summary>
		/// <param name="vector">
		/// A Vector3D to rotate.
		/// </param>
		/// <returns>
		/// A Vector3D rotated by the spinor in the counter clockwise
		/// direction.
		/// </returns>
		/// <remarks>
		/// <p class="dd_p">
		/// <strong><em>Prerequisites</em></strong>
		/// </p>
		/// <p class="dd_p">
		/// The Spinor3D object is valid.
		/// </p>
		/// </remarks>
		/// <snippet path="//Examples/SpinorExamples.cs" region="RotateCCW" lang="CS" />
		public Vector3D RotateCCW(Vector3D vector)
		{
			if (IsValid)
			{
				// The sandwich order is Reverse, then the vector, then this. Swapping the order
				// rotates the other way. An invalid spinor returns the vector unchanged.
				return (Reverse & vector & this).Vector;
			}
			return vector;
		}

		/// <summary>
		/// Multiplies the spinor by a scalar on the right. (Postmultiply).
		/// </summary>
		/// <param name="lhs">The spinor operand.</param>
		/// <param name="rhs">The scalar operand.</param>
		/// <description>
		/// <p class="dd_p">
		/// Spinors are isomorphic to quaternions.
		/// </p>
		/// <p class="dd_p">
		/// The product of a spinor and scalar is a spinor. Additional details.
		/// </p>
		/// </description>
		/// <returns>
		/// A Spinor3D containing the product.
		/// </returns>
		/// <snippet path="//Examples/SpinorExamples.cs" region="BiVectorMultiplyScalar" lang="CS" />
		public static Spinor3D operator *(Spinor3D lhs, double rhs)
		{
			return new Spinor3D(lhs.scalar * rhs, lhs.BiVector * rhs);
		}

		/// <summary>
		/// Multiplies the spinor by a scalar on the left. (Premultiply).
		/// </summary>
		/// <param name="lhs">The scalar operand.</param>
		/// <param name="rhs">The spinor operand.</param>
		/// <description>
		/// <p class="dd_p">
		/// Spinors are isomorphic to quaternions.
		/// </p>
		/// <p class="dd_p">
		/// The product of a spinor and scalar is a spinor. Additional details.
		/// </p>
		/// </description>
		/// <returns>
		/// A Spinor3D containing the product.
		/// </returns>
		/// <snippet path="//Examples/SpinorExamples.cs" region="ScalarMultiply" lang="CS" />
		public static Spinor3D operator *(double lhs, Spinor3D rhs)
		{
			return new Spinor3D(rhs.scalar * lhs, rhs.BiVector * lhs);
		}

		/// <summary>
		/// Multiplies the spinor by a vector on the right (Postmultiply).
		/// </summary>
		/// <param name="lhs">The spinor operand.</param>
		/// <param name="rhs">The vector operand.</param>
		/// <description>
		/// The product of a spinor and vector is a dual spinor that can be added or substracted.
		/// Examples and additional details are found in the SpinorDual3D class.
		/// </description>
		/// <returns>
		/// A SpinorDual3D containing the product.
		/// </returns>
		/// <snippet path="//Examples/SpinorExamples.cs" region="SpinorMultiplyVector" lang="CS" />
		public static SpinorDual3D operator &(Spinor3D lhs, Vector3D rhs)
		{
			// The vector part combines the scalar-scaled vector with the outer product. The
			// trivector part is the inner product.
			double[] array = Vector3D.OuterProduct(lhs, rhs);
			SpinorDual3D spinorDual3D = new SpinorDual3D(lhs.Scalar * rhs.f + array[0], lhs.Scalar * rhs.g + array[1], lhs.Scalar * rhs.h + array[2], Vector3D.InnerProduct(lhs, rhs));
			return spinorDual3D;
		}

		/// <summary>
		/// Multiplies the spinor by a BiVector on the right (Postmultiply).
		/// </summary>
		/// <param name="lhs">The spinor operand.</param>
		/// <param name="rhs">The bivector operand.</param>
		/// <description>
		/// <p class="dd_p">
		/// The product of a spinor and bivector is a spinor. This product is also the
		/// infinitesimal rotor version of a chain of two rotations. It is important in
		/// the Spinor class in the representation of rotations with torsion.
		/// </p>
		/// <p class="dd_p">
		/// The orientations of the rotation planes and various constructions with vectors
		/// with bilinear forms intimately connect spinors and rotations and the Spinor class.
		/// </p>
		///</description>
		/// <returns>
		/// A Spinor containing the product.
		/// </returns>
		/// <snippet path="//Examples/SpinorExamples.cs" region="SpinorMultiplyBiVector" lang="CS" />
		public static Spinor3D operator &(Spinor3D lhs, BiVector3D rhs)
		{
			double[] array = Vector3D.OuterProduct(lhs, rhs);
			// The scalar part is the negated inner product, because bivectors square to negative
			// values. With a scalar of zero, this is the product OpticLens uses in its sandwich.
			Spinor3D result = new Spinor3D(-Vector3D.InnerProduct(lhs, rhs), lhs.Scalar * rhs.f + array[0], lhs.Scalar * rhs.g + array[1], lhs.Scalar * rhs.h + array[2]);
			return result;
		}

		/// <summary>
		/// Multiplies the spinor by a spinor on the right (Postmultiply).
		/// </summary>
		/// <param name="lhs">The spinor operand.</param>
		/// <param name="rhs">The spinor operand.</param>
		/// <description>
		/// <p class="dd_p">
		/// The product of two unit spinors is a third unit spinor representing a rotation encoding
		/// the rotations of the operand spinors: To wit, the first rotation is passed to the second
		/// rotation expressed in the first rotator's space.
		/// </p>
		/// <p class="dd_p">
		/// The spinor multiply represented by &amp; carries the first spinor operand through the frame
		/// described by the second spinor operand. The result is expressed in the frame described
		/// by the first spinor operand.
		/// </p>
		/// <p class="dd_p">
		/// The Spinor3D and Rotator3D classes are so closely related, every operation on spinors
		/// has an analogous one on rotators. Additional examples and details are given in the
		/// Rotator3D page.
		/// </p>
		/// </description>
		/// <returns>
		/// A Spinor containing the product.
		/// </returns>
		/// <remarks>
		/// <p class="dd_p">
		/// <strong><em>Prerequisites</em></strong>
		/// </p>
		/// <p class="dd_p">
		/// The Spinor3D objects to be multiplied are valid.
		/// </p>
		/// </remarks>
		/// <snippet path="//Examples/SpinorExamples.cs" region="SpinorMultiplySpinor" lang="CS" />
		public static Spinor3D operator &(Spinor3D lhs, Spinor3D rhs)
		{
			double[] array = Vector3D.OuterProduct(lhs, rhs);
			// The outer product makes this product non-commutative, so lhs & rhs and rhs & lhs
			// differ. The order of operands carries the order of rotations.
			Spinor3D result = new Spinor3D(lhs.Scalar * rhs.Scalar - Vector3D.InnerProduct(lhs, rhs), lhs.Scalar * rhs.f + lhs.f * rhs.Scalar + array[0], lhs.Scalar * rhs.g + lhs.g * rhs.Scalar + array[1], lhs.Scalar * rhs.h + lhs.h * rhs.Scalar + array[2]);
			return result;
		}

		/// <summary>
		/// Multiplies the spinor by a dual spinor on the right (Postmultiply).
		/// </summary>
		/// <param name="lhs">The spinor operand.</param>
		/// <param name="rhs">The dual spinor operand.</param>
		/// <description>
		/// <para>
		/// A spinor and a dual spinor can be multiplied to produce a dual spinor.
		/// This operation is important in frame translations. The corresponding
		/// operation by the antisymmetric operator is important in translations
		/// connected to angular velocities.
		/// </para>
		/// </description>
		/// <returns>
		/// A SpinorDual3D containing the product.
		/// </returns>
		/// <snippet path="//Examples/SpinorExamples.cs" region="Spinor3D" lang="CS" />
		public static SpinorDual3D operator &(Spinor3D lhs, SpinorDual3D rhs)
		{
			double[] array = Vector3D.OuterProduct(lhs, rhs);
			// The trivector of the dual operand couples with the bivector part of the spinor, and
			// the result's trivector gathers the scalar and inner-product terms.
			SpinorDual3D spinorDual3D = new SpinorDual3D(lhs.Scalar * rhs.f - lhs.f * rhs.TriVector + array[0], lhs.Scalar * rhs.g - lhs.g * rhs.TriVector + array[1], lhs.Scalar * rhs.h - lhs.h * rhs.TriVector + array[2], lhs.Scalar * rhs.TriVector + Vector3D.InnerProduct(lhs, rhs));
			return spinorDual3D;
		}

		/// <summary>
		/// Adds two spinors.
		/// </summary>
		/// <param name="lhs">The left addend.</param>
		/// <param name="rhs">The right addend.</param>
		/// <returns>
		/// A Spinor3D containing the sum.
		/// </returns>
		/// <snippet path="//Examples/SpinorExamples.cs" region="Addition" lang="CS" />
		public static Spinor3D operator +(Spinor3D lhs, Spinor3D rhs)
		{
			// Component-wise addition does not preserve unit magnitude, so a sum of rotations is
			// not in general a rotation.
			return new Spinor3D(lhs.Scalar + rhs.Scalar, lhs.f + rhs.f, lhs.g + rhs.g, lhs.h + rhs.h);
		}

		/// <summary>
		/// Subtracts a spinor from a spinor to give a spinor increment.
		/// </summary>
		/// <param name="lhs">
		/// A spinor.
		/// </param>
		/// <param name="rhs">
		/// A spinor to subtract from the first.
		/// </param>
		/// <returns>
		/// A spinor al.
		/// </returns>
		/// <snippet path="//Examples/SpinorExamples.cs" region="Subtraction" lang="CS" />
		public static Spinor3D operator -(Spinor3D lhs, Spinor3D rhs)
		{
			return new Spinor3D(lhs.Scalar - rhs.Scalar, lhs.f - rhs.f, lhs.g - rhs.g, lhs.h - rhs.h);
		}

		/// <summary>
		/// Negates a spinor.
		/// </summary>
		/// <param name="rhs">The operand.</param>
		/// <returns>
		/// A spinor increment.
		/// </returns>
		/// <snippet path="//Examples/SpinorExamples.cs" region="Subtraction" lang="CS" />
		public static Spinor3D operator -(Spinor3D rhs)
		{
			return new Spinor3D(-rhs.scalar, -rhs.f, -rhs.g, -rhs.h);
		}

		/// <summary>
		/// Overrides the ToString method.
		/// </summary>
		/// <returns>
		/// A string representation of the object.
		/// </returns>
		public override string ToString()
		{
			return string.Format("Scalar:{0} {1}", scalar, BiVector);
		}

		/// <summary>
		/// Gets/Sets the first component of a Spinor3D.
		/// </summary>
		public double X
		{
			get
			{
				return f;
			}
			// The setter is private, but the public f field can still be written directly.
			private set
			{
				f = value;
			}
		}

		/// <summary>
		/// Gets/Sets the second component of a Spinor3D.
		/// </summary>
		public double Y
		{
			get
			{
				return g;
			}
			// The setter is private, but the public g field can still be written directly.
			private set
			{
				g = value;
			}
		}

		/// <summary>
		/// Gets/Sets the third component of a Spinor3D.
		/// </summary>
		public double Z
		{
			get
			{
				return h;
			}
			// The setter is private, but the public h field can still be written directly.
			private set
			{
				h = value;
			}
		}
		/// <summary>
		/// The scalar.
		/// </summary>
		public double scalar;
		/// <summary>
		/// The f component.
		/// </summary>
		public double f;
		/// <summary>
		/// The g component.
		/// </summary>
		public double g;
		/// <summary>
		/// The h component.
		/// </summary>
		public double h;
		#endregion
	}
}
