namespace Brimeto.Geodetic.Math
{
    using System;

    /// <summary>
    /// Column vector stored as a Dimension x 1 matrix, so matrix products treat it as a single
    /// column.
    /// </summary>
    public class Vector : RectangularMatrix
    {	
    	protected Vector()
		{
			
		}
		public Vector(int dimension) : base (dimension, 1)
		{
			
		}
		public Vector(double[] d) : base(d.Length, 1)
		{
			for (int i = 0; i < d.Length; ++i)
				this[i] = d[i];
		}
		/// <summary>
		/// Coordinate in row
		/// </summary>
		public double this[int row]
		{
			get
			{
				return this[row, 0];
			}
			set
			{
				this[row, 0] = value;
			}
		}
		/// <summary>
		/// Vector dimension
		/// </summary>
		public int Dimension
		{
			get 
			{   
				return Rows;
			}
		}
		/// <summary>
		/// Sum
		/// </summary>
		public static Vector operator +(Vector v1, Vector v2)
		{
			// Both operands must have the same dimension, otherwise ArgumentException is thrown
			// before any element is read.
			if (v1.Dimension != v2.Dimension) throw new System.ArgumentException();
			// The result is a new vector, so neither operand is changed by the addition.
			Vector r = new Vector(v1.Dimension);
			for (int i = 0; i < v1.Dimension; ++i)
			{
				r[i] = v1[i] + v2[i];
			}
			return r;
		}
		/// <summary>
		/// Difference
		/// </summary>
		public static Vector operator -(Vector v1, Vector v2)
		{
			// Subtraction is addition of v2 scaled by -1, so the dimension check in + applies here
			// too.
			return v1 + ((-1) * v2);
		}
		/// <summary>
		/// Scalar multiplication
		/// </summary>
		public static double operator *(Vector v1, Vector v2)
		{
			// Row times column gives a 1 x 1 matrix whose only cell is the dot product, e.g.
			// (1,2)·(3,4) = 11.
			return (v1.Transposed * (Matrix)v2).Get(0, 0);
		}
		/// <summary>
		/// Dadic product
		/// </summary>
		public static Matrix operator %(Vector v1, Vector v2)
		{
			// Column times row gives a Dimension x Dimension matrix; no equal-dimension check is
			// made here.
			return ((Matrix)v1) * v2.Transposed;
		}
		public static Vector operator *(Vector v, double d)
		{
			Vector r = new Vector(v.Dimension);
			for (int i = 0; i < v.Dimension; ++i)
			{
				r[i] = v[i] * d;
			}
			return r;
		}
		public static Vector operator *(double d, Vector v)
		{
			return v * d;
		}
		/// <summary>
		/// Matrix * vector w/o dimension check
		/// </summary>
		public static Vector operator *(Matrix m, Vector v)
		{
			// The result vector has as many rows as m; any dimension rule comes only from Matrix
			// multiplication.
			Matrix ret1 = m * (Matrix)v;
			Vector r = new Vector(ret1.Rows);
			for (int i = 0; i < ret1.Rows; ++i)
			{
				r[i] = ret1.Get(i, 0);
			}
			return r;
		}
    }
}
