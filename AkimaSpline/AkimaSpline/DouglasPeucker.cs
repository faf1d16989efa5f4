using System;
using System.Collections.Generic;
using System.Linq;

namespace AkimaSpline
{
    /// <summary>
    /// Douglas–Peucker simplification over index ranges. An instance holds one point list and one
    /// tolerance for a single call.
    /// </summary>
    public class DouglasPeucker
    {
        private List<Point2d> mPoints;
        private double mTolerance;

        /// <summary>
        /// Implementation of the line simplification algorithm of Douglas and Peucker.
        /// Methode for the Generalisation of the computed akima-spline.
        /// With this algorithm will be detections of the line segments which lie in the range
        /// between the starting and endpoints of a specific tolerance set. 
        /// If makeOdd is true, odd number of points is guaranteed 
        /// </summary>
        /// <param name="points">List of the akima-algorithms results</param>
        /// <param name="tol">the value of the generalisation. This value must be as big as the biggest chord in the line</param>
        /// <returns>List of Point2d.</returns>
        public static List<Point2d> Generalisation(List<Point2d> points, double tol, bool makeOdd = false)
        {
            List<Point2d> markedPoints = new List<Point2d>();
            List<int> MarkedVertices = new List<int>();
            DouglasPeucker dp = new DouglasPeucker(points, tol);
            // Index 0 comes first, then Simplify adds splits in ascending order (left part, split,
            // right part), then the last index, so MarkedVertices stays sorted. A one-point list
            // returns that point twice, and an empty list throws on points[-1].
            MarkedVertices.Add(0);
            int j = 0, k = points.Count - 1;

            dp.Simplify(j, k, MarkedVertices);
            MarkedVertices.Add(points.Count - 1);

            // force odd elements:
            if (makeOdd && MarkedVertices.Count % 2 == 0)
            {
                for (int i = 0; i < MarkedVertices.Count; i++)
                {
                    if (MarkedVertices[i] != i)
                    {
                        MarkedVertices.Insert(i, i);
                        break;
                    }
                }
            }
            
            foreach (var i in MarkedVertices)
            {
                markedPoints.Add(points[i]);
            }
            
            return markedPoints;
        }
        
        /// <summary>
        /// Constructor of Douglas class
        /// </summary>
        /// <param name="pointsAkima">List of the akima spline</param>
        /// <param name="tol">tolerance value</param>
        private DouglasPeucker(List<Point2d> pointsAkima, double tol)
        {
            mPoints = pointsAkima;
            mTolerance = tol;
        }

        /// <summary>
        /// Computation of the distance between two markedVertices - a startingpoint bp1 and an endingpoint bp2.
        /// The index of the interim point will be added between bp1 and bp2.
        /// This point must be maximum from all points between bp1 and bp2 with the distance to the triangle formed 
        /// with bp1 and bp2 as catheti and hypotenuse.
        /// </summary>
        /// <param name="j">Index of the first point in the line</param>
        /// <param name="k">Index of the last point in the line</param>
        /// <param name="MarkedVertices">List of the interim indexes to the simplefied line (List<int>)</param>
        private void Simplify(int j, int k, List<int> MarkedVertices)
        {
            // No interior points remain between j and k.
            if (k <= j + 1)
            {
                return;
            }
            Point2d bp1 = mPoints[j];
            Point2d bp2 = mPoints[k];
            double realDist;
            double maxDist = 0;
            int maximumIndex = j;

            for (int i = j + 1; i <= k - 1; i++)
            {
                realDist = VertDist(bp1, bp2, mPoints[i]);
                // On ties the earlier index is kept.
                if (realDist <= maxDist)
                {
                    continue;
                }
                maxDist = realDist;
                maximumIndex = i;
            }
            // The comparison is strict, so a point exactly at the tolerance is dropped.
            if (maxDist > mTolerance)
            {
                Simplify(j, maximumIndex, MarkedVertices);
                MarkedVertices.Add(maximumIndex);
                Simplify(maximumIndex, k, MarkedVertices);
            }
        }

        /// <summary>
        /// Compution of the vertical distance between a line surging on bp1 and bp2, and a point p 
        /// and the Vertices of this line.
        /// </summary>
        /// <param name="bp1">startpoint of the line (Point2d)</param>
        /// <param name="bp2">endpoint of the line (Point2d)</param>
        /// <param name="p">middle point between bp1 and bp2 (Point 2d)</param>
        /// <returns>distance double</returns>
        private double VertDist(Point2d bp1, Point2d bp2, Point2d p)
        {
            // Measures distance to the segment, not to the infinite line. It throws when bp1 and
            // bp2 coincide within 1e-8 per coordinate, so a range whose two ends coincide, such as
            // a whole closed ring with interior points, throws.
            double result = 0;

            Point2d baseVector = bp2 - bp1;
            Point2d pointVector = p - bp1;

            if (Utils.IsZero(baseVector.East, 0.00000001) && Utils.IsZero(baseVector.North, 0.00000001))
            {
                throw new ArgumentException("The points are equal.");
            }
            
            Point2d normBaseVector = baseVector.GetNormalizedVector2d();
            
            double projection = pointVector.GetScalarProduct2d(normBaseVector);
            double crossProduct = Math.Abs(pointVector.GetVectorProduct2d(normBaseVector));

            // Projection of the point vector on to the normalized direction vector
            // is the length of the base from the start point towards that point,
            // If the projection is negative, then the point is located before the start point, in which case we return the distance between the starting point and the current one.
            // Alternatively, the projection is positive but it's larger than the length of the baseline, then the point is located after the end point,
            // therefore we must return the distance between the ending point and the current one.
            // Otherwise the triangle is formed, and we can find it's height by its area or by using the cross product.
            if (projection > 0)
            {
                result = baseVector.Length2d;

                if (projection > result)
                {
                    return bp2.DistanceTo2d(p);
                }
                else
                {
                    return crossProduct;
                }
            }
            else
            {
                return bp1.DistanceTo2d(p);
            }
        }
    }
}
