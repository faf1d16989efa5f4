using System;
using System.Linq;

namespace Brimeto.Geodetic.Math
{
    /// <summary>
    /// A rectangular matrix.
    /// </summary>
    public partial class RectangularMatrix : Matrix
    {
        private double[,] m_matrix;

        /// <summary>
        /// This constructor leaves m_matrix null, so Rows, Columns and indexing throw until a
        /// derived class assigns the storage.
        /// </summary>
        protected RectangularMatrix()
        {
            m_matrix = null;
        }

        /// <summary>
        /// Constructor for an empty matrix of arbitrary dimensions.
        /// </summary>
        /// <param name="rows">The number of rows</param>
        /// <param name="columns">The number of columns</param>
        public RectangularMatrix(int rows, int columns)
        {
            // Empty dimensions are rejected, so any matrix built through this constructor has at
            // least one row and one column.
            if (rows < 1 || columns < 1)
            {
                throw new ArgumentException();
            }
            m_matrix = new double[rows, columns];
            // Every element starts as NaN, so any element that is never set shows up as NaN in
            // later results and is not mistaken for zero.
            SetAllElementsTo(Double.NaN);
        }

        /// <summary>
        /// Copy an existing matrix into a rectangular matrix object.
        /// </summary>
        /// <param name="from">The matrix to copy</param>
        /// <returns>Returns the copied matrix</returns>
        public static RectangularMatrix Copy(Matrix from)
        {
            // This check throws before any element is read when the source has no rows or columns.
            if (from.Rows < 1 || from.Columns < 1)
            {
                throw new ArgumentException();
            }
            RectangularMatrix result = new RectangularMatrix(from.Rows, from.Columns);

            for (int i = 0; i < from.Rows; i++)
            {
                for (int j = 0; j < from.Columns; j++)
                {
                    // Elements are read through Get, so any Matrix implementation can be copied,
                    // not only RectangularMatrix.
                    result[i, j] = from.Get(i, j);
                }
            }

            return result;
        }

        /// <summary>
        /// Returns the number of rows in the matrix.
        /// </summary>
        public override int Rows
        {
            get { return m_matrix.GetLength(0); }
        }

        /// <summary>
        /// Returns the number of columns in the matrix.
        /// </summary>
        public override int Columns
        {
            get { return m_matrix.GetLength(1); }
        }

        /// <summary>
        /// Returns an element of the matrix.
        /// </summary>
        /// <param name="row">The row (0..rows)</param>
        /// <param name="column">The column</param>
        /// <returns>An element of the matrix</returns>
        public override double Get(int row, int column)
        {
            return this[row, column];
        }

        /// <summary>
        /// Each element in the matrix is readable and writable by specifying a two dimensional index {x,y}.
        /// </summary>
        /// <param name="row">The row (0..rows)</param>
        /// <param name="column">The column</param>
        public double this[int row, int column]
        {
            get
            {
                // Both indices are checked explicitly, so a bad row or column throws
                // IndexOutOfRangeException before the array is touched.
                if (row < 0 || row >= Rows)
                {
                    throw new IndexOutOfRangeException();
                }
                else if (column < 0 || column >= Columns)
                {
                    throw new IndexOutOfRangeException();
                }
                return m_matrix[row, column];
            }
            set
            {
                if (row < 0 || row >= Rows)
                {
                    throw new IndexOutOfRangeException();
                }
                else if (column < 0 || column >= Columns)
                {
                    throw new IndexOutOfRangeException();
                }
                m_matrix[row, column] = value;
            }
        }

        /// <summary>
        /// Deep clone.
        /// </summary>
        /// <returns>Returns a deep copy of the matrix</returns>
        public override object Clone()
        {
            // Clone makes a deep copy through Copy, so changes to the clone never reach this
            // matrix.
            return RectangularMatrix.Copy(this);
        }
    }
}
