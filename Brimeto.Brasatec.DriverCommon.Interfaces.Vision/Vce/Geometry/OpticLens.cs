using System;

namespace Brimeto.Vce.Geometry
{
    /// <summary>
    /// An optic lens class that captures the physical characteristics of
    /// an optical lens in an imaging, capture or measuring device.
    /// </summary>
    public class OpticLens
    {
        #region Public Enums

        /// <summary>
        /// The optical lens can be rectilinear or f-theta.
        /// </summary>
        public enum LensType : int
        {
            /// <summary>
            /// The lens type is unknown.
            /// </summary>
            Unknown = 0,
            /// <summary>
            /// The ray angle exiting the lens is proportional to the tangent of the
            /// ray angle entering the lens.
            /// </summary>
            Rectilinear = 1,
            /// <summary>
            /// The ray angle exiting the lens is proportional to the arctangent of the
            /// ray angle entering the lens.
            /// </summary>
            FTheta = 2
        }

        #endregion

        #region Private Constants

        /// <summary>
        /// Tolerance for comparisons near zero, 1e-12.
        /// </summary>
        private const double Tolerance = 1.0E-12;

        #endregion

        #region Private Fields

        private LensType type;

        #endregion

        #region Private Fields

        /// <summary>
        /// A default lens has five zero coefficients, zero decentering, unit magnification and type
        /// Unknown, so IsValid is false until the full constructor is used.
        /// </summary>
        private double[] distortion = new double[5];
        private BiVector3D decentering = new BiVector3D(0.0, 0.0, 0.0);
        private double magnification = 1.0;

        #endregion

        #region Public Constructors

        /// <summary>
        /// Initializes a new instance of the OpticLens class.
        /// </summary>
        /// <param name="lensType">
        /// Indicates whether the lens is rectilinear or f-theta.
        /// </param>
        /// <param name="lensDistortion">
        /// An array of distortion coefficients, which form a polynomial in
        /// the ray angle entering the lens, indicating how the ray angle
        /// exiting the lens differs from the ideal model.
        /// </param>
        /// <param name="decenteringAngle">
        /// Used to account for image distortion due to imperfect alignment of the
        /// lens and the area capture device, such as a charge capture device.
        /// The X component is the decentering angle about the X axis.
        /// The Y component is the decentering angle about the Y axis.
        /// The Z component is ignored.
        /// </param>
        /// <param name="angularMagnification">
        /// Angluar magnification is defined as the ratio of the angle of an image
        /// to the angle of an object, both as viewed through the same optical
        /// instrument such as a camera.
        /// </param>
        /// <snippet path="//Examples/OpticLensExamples.cs" region="Example 1" lang="CS" />
        public OpticLens(OpticLens.LensType lensType, double[] lensDistortion, BiVector3D decenteringAngle, double angularMagnification)
        {
            // Decentering is modelled only about the X and Y axes. Any nonzero Z is rejected
            // rather than silently dropped.
            if (decenteringAngle.Z != 0.0)
            {
                throw new ArgumentOutOfRangeException("The decentering angle for the Z axis must be 0.");
            }
            // ExitAngle reads coefficients from index 3 upward, so at least four are required. A
            // null array throws here before any field is set.
            if (lensDistortion.Length < 4)
            {
                throw new ArgumentOutOfRangeException("The lens distortion parameters are too few.");
            }
            type = lensType;
            // The array is stored by reference, so later changes the caller makes to it also
            // change this lens.
            distortion = lensDistortion;
            decentering = decenteringAngle;
            magnification = angularMagnification;
        }

        /// <summary>
        /// Initializes a new instance of the OpticLens class with default values.
        /// </summary>
        public OpticLens()
        {
        }

        #endregion

        #region Public Properties

        /// <summary>
        /// Indicates whether the OpticLens object is valid in that no
        /// components of the object are undefined.
        /// </summary>
        public bool IsValid
        {
            get
            {
                bool result = true;
                // Only NaN invalidates a coefficient; infinities pass this check.
                for (int i = 0; i < distortion.Length; i++)
                {
                    if (double.IsNaN(distortion[i]))
                    {
                        result = false;
                        break;
                    }
                }
                if (type == LensType.Unknown || !result)
                {
                    return false;
                }
                if (!decentering.IsValid)
                {
                    return false;
                }
                return !double.IsNaN(magnification);
            }
        }
        /// <summary>
        /// Gets whether the optic lens type is rectilinear, f-theta, or unknown.
        /// </summary>
        public OpticLens.LensType Type
        {
            get
            {
                return type;
            }
        }

        /// <summary>
        /// Returns the angular magnification of the OpticLens.
        /// </summary>
        public double AngularMagnification
        {
            get
            {
                return magnification;
            }
        }

        /// <summary>
        /// Returns an array of lens distortion polynomial coefficients.
        /// </summary>
        public double[] LensDistortion
        {
            get
            {
                // A copy is returned so callers cannot alter the stored coefficients through this
                // property.
                return (double[])distortion.Clone();
            }
        }

        /// <summary>
        /// Returns the decentering angle in a BiVector3D.
        /// </summary>
        public BiVector3D DecenteringAngle
        {
            get
            {
                return decentering.Clone();
            }
        }

        #endregion

        #region Public Methods

        /// <summary>
        /// Returns the angle of the ray exiting the lens given the angle of the
        /// incident ray as a BiVector3D.
        /// </summary>
        /// <remarks>
        /// <para>
        /// <em><strong>Prerequisite</strong></em>
        /// </para>
        /// <para>
        /// The OpticLens object is valid.
        /// </para>
        /// </remarks>
        /// <description>
        /// <para>
        /// This method returns the angle of the ray exiting the lens given the angle of the
        /// incident ray as a BiVector3D. The	magnitude of the torsion	parameter of the BiVector3D
        /// is the angle of the ray exiting the lens. The	magnitude of the elevation parameter of the BiVector3D
        /// is the angle of the ray exiting the lens. The trend and plunge parameters of the BiVector3D indicate
        /// the orientation of the ray exiting the lens. There is no batch parameter for angle type BiVectors.
        /// </para>
        /// </description>
        /// <param name="objectAngle">
        /// The angle of incidence at the lens. The average magnitude of the torsion and
        /// elevation parameters of the angle object must be in the range,
        /// -Pi / 2 &lt; T &lt; Pi / 2. The object angle is the angle as represented outside the lens.
        /// </param>
        /// <returns>
        /// The angle of deviation at the lens represented as a BiVector3D.
        /// </returns>
        /// <snippet path="//Examples/OpticLensExamples.cs" region="Example 2" lang="CS" />
        public BiVector3D ExitAngle(BiVector3D objectAngle)
        {
            if (!IsValid || !objectAngle.IsValid)
            {
                return BiVector3D.Invalid;
            }
            double magnitude = objectAngle.Magnitude;
            // The distortion series is built from powers of -|angle|², so its terms alternate in
            // sign.
            double negativeSquare = -magnitude * magnitude;
            BiVector3D ideal = BiVector3D.Zero;
            // A zero angle leaves the ideal term at zero, so Direction is never taken of a zero
            // bivector.
            if (!objectAngle.Equals(BiVector3D.Zero))
            {
                switch (type)
                {
                    case LensType.Rectilinear:
                        ideal = magnification * objectAngle;
                        break;
                    case LensType.FTheta:
                        // F-theta keeps the direction but maps the magnitude through arctangent.
                        // For example, magnitude 1 with magnification 1 gives about 0.785 (Pi /
                        // 4).
                        ideal = magnification * Math.Atan(magnitude) * objectAngle.Direction;
                        break;
                    default:
                        throw new InvalidOperationException("The lens type is invalid for this operation.");
                }
            }
            double radialFactor = 0.0;
            double power = negativeSquare;
            // Only the odd indexes 3, 5, 7 and so on feed the radial series; indexes 0 to 2 are
            // not read here. For |angle| = 0.1, index 3 is weighted by -0.01 and index 5 by
            // +0.0001.
            for (int i = 3; i < distortion.Length; i += 2)
            {
                radialFactor += distortion[i] * power;
                power *= negativeSquare;
            }
            // The radial term scales the incoming angle itself, not the ideal one, so it is the
            // same for both lens types.
            BiVector3D radial = radialFactor * objectAngle;
            // The tangential term is the decentering scaled by -2|angle|², so it vanishes on the
            // axis.
            BiVector3D tangential = 2.0 * negativeSquare * decentering;
            // Sandwiching the decentering between the object angle should give a pure bivector. A
            // scalar part larger than double epsilon (about 2.2e-16) is treated as an error rather
            // than discarded.
            Spinor3D spinor3D = objectAngle & decentering & objectAngle;
            if (Math.Abs(spinor3D.Scalar) > 2.2204460492503131E-16)
            {
                throw new InvalidOperationException("Decentering angle math error.");
            }
            BiVector3D biVector = spinor3D.BiVector;
            // The exit angle is the sum of the ideal, radial, tangential and sandwich terms.
            return ideal + radial + tangential + biVector;
        }

        /// <summary>
        /// Returns the angle of the ray entering the lens given the angle of the
        /// exiting ray as a BiVector3D.
        /// </summary>
        /// <description>
        /// <para>
        /// This method returns the	angle of the incident ray at the entrance to the lens given the
        /// angle of the exiting	ray as a BiVector3D. The magnitude of the torsion parameter of the BiVector3D
        /// is the angle of the exiting ray. The magnitude of the elevation parameter of the BiVector3D
        /// is the angle of the incident ray. The trend and plunge parameters of the BiVector3D indicate
        /// the orientation of the incident ray. There is no batch	parameter for angle type BiVectors.
        /// </para>
        /// </description>
        /// <param name="imageAngle">
        /// The angle of the ray exiting the lens represented as a BiVector3D. The magnitude of the torsion and
        /// elevation parameters of the object in the range -(Pi / 2) &lt; t &lt; Pi / 2. The image angle is
        /// as represented outside the lens. The inverse lines of site for an image must go through this angle
        /// and the center of the lens to yield an object line of site.
        /// </param>
        /// <returns>
        /// The angle of the ray entering the lens represented as a BiVector3D.
        /// </returns>
        /// <remarks>
        /// <para>
        /// <em><strong>Prerequisites</strong></em>
        /// </para>
        /// <para>
        /// The OpticLens object is valid.
        /// </para>
        /// </remarks>
        /// <snippet path="//Examples/OpticLensExamples.cs" region="Example 3" lang="CS" />
        public BiVector3D EntranceAngle(BiVector3D imageAngle)
        {
            if (!IsValid || !imageAngle.IsValid)
            {
                return BiVector3D.Invalid;
            }
            // A zero image angle returns at once. Otherwise the finite-difference step, which
            // scales with the estimate's magnitude, would be zero.
            if (imageAngle.Equals(BiVector3D.Zero))
            {
                return BiVector3D.Zero;
            }
            double magnitude = imageAngle.Magnitude;
            BiVector3D direction = imageAngle.Direction;
            BiVector3D estimate;
            switch (type)
            {
                case LensType.Rectilinear:
                    // The Newton iteration starts from the ideal rectilinear inverse, ignoring
                    // distortion and decentering.
                    estimate = imageAngle / magnification;
                    break;
                case LensType.FTheta:
                    if (magnitude <= 2.2204460492503131E-16)
                    {
                        estimate = BiVector3D.Zero;
                    }
                    else
                    {
                        // This inverts the f-theta ideal model, tan(|image| / magnification),
                        // along the image direction.
                        estimate = Math.Tan(magnitude / magnification) * direction;
                    }
                    break;
                default:
                    throw new InvalidOperationException("The lens type is undefined.");
            }
            // The relative step is sqrt(double epsilon), about 1.49e-8. It serves both as the
            // difference step and as the convergence fraction.
            double step = Math.Sqrt(2.2204460492503131E-16);
            // Convergence is measured against the starting estimate's size. If that estimate is
            // zero, the threshold is zero and all 25 iterations run.
            double threshold = step * estimate.Magnitude;
            // Newton iteration capped at 25 passes. The last estimate is returned whether or not
            // the threshold was reached.
            for (int iteration = 0; iteration < 25; iteration++)
            {
                // The Jacobian is rebuilt at each new estimate. Each build costs four ExitAngle
                // calls, on top of the residual call.
                double[,] inverse = InverseJacobian(estimate, step);
                BiVector3D residual = imageAngle - ExitAngle(estimate);
                // Only X and Y are corrected, through the 2x2 inverse; Z of the estimate is never
                // changed here.
                BiVector3D correction = new BiVector3D(inverse[0, 0] * residual.X + inverse[0, 1] * residual.Y, inverse[1, 0] * residual.X + inverse[1, 1] * residual.Y, 0.0);
                estimate += correction;
                // The test is made after the correction has been applied, so the final small step
                // is kept.
                if (correction.Magnitude < threshold)
                {
                    break;
                }
            }
            return estimate;
        }

        #endregion

        #region Private Methods

        /// <summary>
        /// Central-difference Jacobian of ExitAngle in X and Y. The step is relative to the angle's
        /// magnitude; for example, magnitude 0.5 gives delta of about 7.45e-9.
        /// </summary>
        private double[,] InverseJacobian(BiVector3D objectAngle, double fracDelta)
        {
            double delta = objectAngle.Magnitude * fracDelta;
            BiVector3D deltaX = new BiVector3D(delta, 0.0, 0.0);
            BiVector3D deltaY = new BiVector3D(0.0, delta, 0.0);
            double scale = 1.0 / (2.0 * delta);
            BiVector3D differenceX = new BiVector3D(ExitAngle(objectAngle + deltaX) - ExitAngle(objectAngle - deltaX));
            BiVector3D differenceY = new BiVector3D(ExitAngle(objectAngle + deltaY) - ExitAngle(objectAngle - deltaY));
            BiVector3D columnX = scale * differenceX;
            BiVector3D columnY = scale * differenceY;
            // Row 0 holds the X-perturbation differences and row 1 the Y-perturbation differences.
            // The inverse below uses the 2x2 adjugate divided by the determinant.
            double[,] jacobian = new double[2, 2] { { columnX.X, columnX.Y }, { columnY.X, columnY.Y } };
            double determinant = jacobian[0, 0] * jacobian[1, 1] - jacobian[0, 1] * jacobian[1, 0];
            double inverseDeterminant = 1.0 / determinant;
            if (!(Math.Abs(determinant) > double.MinValue))
            {
                // A NaN matrix makes the correction NaN, and that NaN then carries into the
                // returned estimate.
                return new double[2, 2] { { double.NaN, double.NaN }, { double.NaN, double.NaN } };
            }
            return new double[2, 2]
            {
                {
                    jacobian[1, 1] * inverseDeterminant,
                    -jacobian[0, 1] * inverseDeterminant
                },
                {
                    -jacobian[1, 0] * inverseDeterminant,
                    jacobian[0, 0] * inverseDeterminant
                }
            };
        }

        /// <summary>
        /// Determines whether this instance and a specified object are equal.
        /// </summary>
        /// <returns>
        /// true if <paramref name="obj">A</paramref> and this instance are the same type and represent the same value; otherwise, false.
        /// </returns>
        /// <param name="obj">Another object to compare to.</param>
        /// <filterpriority>2</filterpriority>
        /// <snippet path="//Examples/OpticLensExamples.cs" region="Example 4" lang="CS" />
        public override bool Equals(object obj)
        {
            // Equality compares magnification, decentering, each coefficient and the lens type.
            OpticLens opticLens = obj as OpticLens;
            if (opticLens == null)
            {
                return false;
            }
            if (magnification != opticLens.magnification)
            {
                return false;
            }
            if (!decentering.Equals(opticLens.decentering))
            {
                return false;
            }
            // Arrays of different lengths are unequal even if the extra coefficients are zero.
            if (distortion.Length != opticLens.distortion.Length)
            {
                return false;
            }
            for (int i = 0; i < distortion.Length; i++)
            {
                if (distortion[i] != opticLens.distortion[i])
                {
                    return false;
                }
            }
            if (type == opticLens.type)
            {
                return true;
            }
            return false;
        }

        /// <summary>
        /// Serves as a hash function for a particular type.
        /// </summary>
        /// <returns>
        /// A hash code for the current <see cref="T:System.Object"/>.
        /// </returns>
        /// <filterpriority>2</filterpriority>
        public override int GetHashCode()
        {
            unchecked
            {
                int hash = magnification.GetHashCode() + decentering.GetHashCode() + type.GetHashCode();
                for (int i = 0; i < distortion.Length; i++)
                {
                    hash = hash * 31 + distortion[i].GetHashCode();
                }
                return hash;
            }
        }

        #endregion
    }
}
