/*
 * Represents a 2D point or vector by its east and north values, with vector arithmetic, lengths,
 * distances, normalization, dot and cross products, and comparison within a tolerance. The + and -
 * operators clone the left operand and then overwrite its coordinates, so a subclass keeps its
 * runtime type and any extra fields of p1. Tolerance checks and the determinant come from Utils.
 */
using System;
using System.Text.RegularExpressions;

namespace AkimaSpline
{
    [Serializable]
    public class Point2d : ICloneable
    {
        /// <summary>
        /// Both coordinates start as NaN, the same value as Constant.InvalidValue, so an unset
        /// point is not mistaken for the origin.
        /// </summary>
        public Point2d()
        {
            mEast = Double.NaN;
            mNorth = Double.NaN;
        }

        /// <summary>
        /// Konstruktor: Instanziiert einen neuen Punkt aus Ost- und Nordwert
        /// </summary>
        /// <param name="east">Ostwert des Punktes</param>
        /// <param name="north">Nordwert des Punktes</param>
        public Point2d(double east, double north)
        {
            mEast = east;
            mNorth = north;
        }


        override public String ToString()
        {
            // The fixed "." separator keeps the output independent of the current culture; for
            // example the point (1.5, 2) prints as 1.5,2.
            var info = new System.Globalization.NumberFormatInfo();
            info.NumberDecimalSeparator = ".";
            return mEast.ToString(info) + "," + mNorth.ToString(info);
        }

        public virtual object Clone()
        {
            return (MemberwiseClone());
        }

        /// <summary>
        /// Eigenschaft: Koordinate in Ostwert 
        /// </summary>
        public double East
        {
            get { return (mEast); }
            set { mEast = value; }
        }

        /// <summary>
        /// Eigenschaft: Koordinate in Nordwert 
        /// </summary>
        public double North
        {
            get { return (mNorth); }
            set { mNorth = value; }
        }


        public static Point2d operator +(Point2d p1, Point2d p2)
        {
            var p = (Point2d) p1.Clone();
            p.East = p1.mEast + p2.mEast;
            p.North = p1.mNorth + p2.mNorth;
            return p;
        }

        public static Point2d operator -(Point2d p1, Point2d p2)
        {
            var p = (Point2d) p1.Clone();
            p.East = p1.mEast - p2.mEast;
            p.North = p1.mNorth - p2.mNorth;
            return p;
        }

        public double Length2d
        {
            get { return (Math.Sqrt(Length2dSquared)); }
        }

        public double Length2dSquared
        {
            get { return (mEast*mEast + mNorth*mNorth); }
        }

        public double DistanceTo2d(Point2d pt)
        {
            return (Math.Sqrt(DistanceTo2dSquared(pt)));
        }


        public double DistanceTo2dSquared(Point2d pt)
        {
            // Unlike Utils.Distance2dSquared, this does not check for NaN; a NaN coordinate simply
            // yields NaN.
            return (Math.Pow(mEast - pt.mEast, 2) + Math.Pow(mNorth - pt.mNorth, 2));
        }

        public Point2d GetUnifiedVector2d()
        {
            var unified = Clone() as Point2d;
            double length = Length2d;

            // A zero-length vector, judged against the 1E-30 default of IsZero, is returned as an
            // unchanged copy to avoid dividing by zero. For example, (3,4) has length 5 and
            // becomes (0.6,0.8).
            if (length.IsZero())
            {
                return unified;
            }

            unified.mEast = unified.mEast/length;
            unified.mNorth = unified.mNorth/length;

            return unified;
        }

        public Point2d GetNormalizedVector2d()
        {
            return (GetUnifiedVector2d());
        }

        public double GetScalarProduct2d(Point2d p)
        {
            double scalarProduct = mEast*p.mEast + mNorth*p.mNorth;
            return (scalarProduct);
        }


        /// <summary>
        /// Gives east*pt.North - north*pt.East, the z part of the 2D cross product. For (1,0) and
        /// (0,1) it is 1, so it is positive when pt turns counterclockwise in an east/north frame.
        /// </summary>
        public double GetVectorProduct2d(Point2d pt)
        {
            return (Utils.DetOf2x2Matrix(mEast, pt.mEast, mNorth, pt.mNorth));
        }

        public bool Equals2d(Point2d point2d)
        {
            return (Equals2d(point2d, Constant.ToleranceCoord));
        }

        /// <summary>
        ///     prueft 2d-Equality
        /// </summary>
        /// <param name="point2d"></param>
        /// <param name="tolerance"></param>
        /// <returns></returns>
        public bool Equals2d(Point2d point2d, double tolerance)
        {
            // Each coordinate must differ by at most the tolerance, which makes this a box test
            // rather than a distance test. A NaN on either side makes it false.
            if (Utils.AreEqual(point2d.mEast, mEast, tolerance) &&
                Utils.AreEqual(point2d.mNorth, mNorth, tolerance))
            {
                return true;
            }
            return (false);
        }

        #region private functions und fields
        protected double mEast;
        protected double mNorth;

        #endregion



        /// <summary>
        /// Expects an east and a north number joined by a slash, each with an optional single space
        /// around it. Each number may have a minus sign and one separator taken from the character
        /// class [.|,].
        /// </summary>
        public static Regex _coordinateRegex =
            new Regex(@"^(?<east>-?\d+([.|,]?\d+)?) ?/ ?(?<north>-?\d+([.|,]?\d+)?)$");

    }
}
