// Stand-in for the old non-generic MathNet.Numerics.LinearAlgebra.Matrix that 018's Parabola.cs uses
// (new Matrix(rows, cols), [i, j], Matrix.Transpose, Inverse, *). The served MathNet.Numerics 5.0.0 has
// only Matrix<double>: this class hands every operation on to it.
using MathNet.Numerics.LinearAlgebra.Double;

namespace MathNet.Numerics.LinearAlgebra
{
    public class Matrix
    {
        private readonly Matrix<double> m;

        public Matrix(int rows, int columns)
        {
            m = DenseMatrix.Create(rows, columns, 0.0);
        }

        private Matrix(Matrix<double> inner)
        {
            m = inner;
        }

        public double this[int row, int column]
        {
            get { return m[row, column]; }
            set { m[row, column] = value; }
        }

        public static Matrix Transpose(Matrix a)
        {
            return new Matrix(a.m.Transpose());
        }

        public Matrix Inverse()
        {
            return new Matrix(m.Inverse());
        }

        public static Matrix operator *(Matrix a, Matrix b)
        {
            return new Matrix(a.m * b.m);
        }
    }
}
