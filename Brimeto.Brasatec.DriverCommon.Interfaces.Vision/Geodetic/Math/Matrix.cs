using System;

namespace Brimeto.Geodetic.Math
{
    /// <summary>
    /// Represents an abstract matrix of arbitrary dimensions.
    /// </summary>
    public abstract class Matrix
    {
        /// <summary>
        /// Returns the number of rows in the matrix.
        /// </summary>
        public abstract int Rows
        {
            get;
        }

        /// <summary>
        /// Returns the number of columns in the matrix.
        /// </summary>
        public abstract int Columns
        {
            get;
        }

        /// <summary>
        /// Returns an element of the matrix.
        /// </summary>
        /// <param name="row">The row (0..rows)</param>
        /// <param name="column">The column</param>
        /// <returns>An element of the matrix</returns>
        public abstract double Get(int row, int column);

        /// <summary>
        /// Deep clone.
        /// </summary>
        /// <returns>Returns a deep copy of the matrix.</returns>
        public abstract object Clone();

        /// <summary>
        /// Multiply two matrices.
        /// </summary>
        /// <param name="m1">Left operand.</param>
        /// <param name="m2">Right operand.</param>
        /// <returns>Returns the product m1 * m2.</returns>
        public static Matrix operator *(Matrix m1, Matrix m2)
        {
            // The inner dimensions must agree: an r×n matrix times an n×c matrix gives an r×c
            // result.
            if (m1.Columns != m2.Rows)
            {
                throw new ArgumentException();
            }
            // The result is always a RectangularMatrix, whatever the runtime types of the
            // operands.
            RectangularMatrix m3 = new RectangularMatrix(m1.Rows, m2.Columns);

            for (int i = 0; i < m1.Rows; i++)
            {
                for (int j = 0; j < m2.Columns; j++)
                {
                    // This reset is needed because a new RectangularMatrix starts with every
                    // element set to NaN, and adding to NaN gives NaN.
                    m3[i, j] = 0.0;
                    for (int k = 0; k < m1.Columns; k++)
                    {
                        m3[i, j] += (m1.Get(i, k) * m2.Get(k, j));
                    }
                }
            }

            return m3;
        }

        /// <summary>
        /// Add two matrices.
        /// </summary>
        /// <param name="m1">Left operand.</param>
        /// <param name="m2">Right operand.</param>
        /// <returns>Returns the sum m1 + m2.</returns>
        public static Matrix operator +(Matrix m1, Matrix m2)
        {
            // Addition needs both operands to have identical dimensions; any difference throws
            // before any element is read.
            if (m1.Rows != m2.Rows || m1.Columns != m2.Columns)
            {
                throw new ArgumentException();
            }
            // m1 is copied first so that neither operand is changed by the sum.
            RectangularMatrix m3 = RectangularMatrix.Copy(m1);

            for (int i = 0; i < m1.Rows; i++)
            {
                for (int j = 0; j < m1.Columns; j++)
                {
                    m3[i, j] = m3[i, j] + m2.Get(i, j);
                }
            }

            return m3;
        }

        /// <summary>
        /// Subtract two matrices.
        /// </summary>
        /// <param name="m1">Left operand.</param>
        /// <param name="m2">Right operand.</param>
        /// <returns>Returns the difference m1 - m2.</returns>
        public static Matrix operator -(Matrix m1, Matrix m2)
        {
            // Subtraction is built from scaling by -1 and then adding, so it makes two new
            // matrices and uses the same dimension check as addition.
            return m1 + (-1.0 * m2);
        }

        /// <summary>
        /// Scale a matrix.
        /// </summary>
        /// <param name="m">Matrix operand.</param>
        /// <param name="d">Scale factor.</param>
        /// <returns>Returns the matrix scaled by a factor d.</returns>
        public static Matrix operator *(Matrix m, double d)
        {
            // Scaling always works on a copy, so the operand is left unchanged; 0 times an
            // infinite element still gives NaN.
            RectangularMatrix m2 = RectangularMatrix.Copy(m);

            for (int i = 0; i < m.Rows; i++)
            {
                for (int j = 0; j < m.Columns; j++)
                {
                    m2[i, j] = m2[i, j] * d;
                }
            }

            return m2;
        }

        /// <summary>
        /// Scale a matrix.
        /// </summary>
        /// <param name="d">Scale factor.</param>
        /// <param name="m">Matrix operand.</param>
        /// <returns>Returns the matrix scaled by a factor d.</returns>
        public static Matrix operator *(double d, Matrix m)
        {
            // Multiplying each element by d is commutative, so both operand orders give the same
            // result.
            return m * d;
        }

        /// <summary>
        /// Returns the transpose of a matrix.
        /// </summary>
        public Matrix Transposed
        {
            get
            {
                // The dimensions are swapped, so a 2×3 matrix gives a 3×2 transpose, and a new
                // matrix is built on every read of this property.
                RectangularMatrix M2 = new RectangularMatrix(this.Columns, this.Rows);

                for (int i = 0; i < this.Rows; i++)
                {
                    for (int j = 0; j < this.Columns; j++)
                    {
                        M2[j, i] = this.Get(i, j);
                    }
                }

                return M2;
            }
        }
    }
}
