using System;
using System.Collections.Generic;
using System.Linq;
using MathNet.Numerics.LinearAlgebra;

namespace AkimaSpline
{
    /// <summary>
    /// Fits x(s) = a + b s + c s² and y(s) likewise to points parameterised by cumulative chord
    /// length. Serves three-point lines and the end tangents of open Akima lines.
    /// </summary>
    public class Parabola
    {
        /// <summary>
        /// mRedFaktor divides each sample's offset from its chord. It is raised to 4 when the first
        /// two chords differ by more than a factor of two.
        /// </summary>
        private double mRedFaktor = 2;
        private bool mReduktion = true;
        private double mIntersectNorth = double.NaN;
        private double mLinearNorth = double.NaN;
        private double mQuadraticNorth = double.NaN;
        private double mIntersectEast = double.NaN;
        private double mLinearEast = double.NaN;
        private double mQuadraticEast = double.NaN;
        private double mSmoothing = 0.1;

        private double mStep = 0.2;
        private List<Point2d> mPoints;

        /// <summary>
        /// Constructor of Parabola class.
        /// Set all important path variables.
        /// </summary>
        /// <param name="step">Start parameter. StartSegmentSlope will be calculated from the Parabol.</param>
        /// <param name="glat">Measure of the level of smoothing computed akima-line.</param>
        private Parabola(List<Point2d> points, double step, double glat)
        {
            mPoints = points;
            mSmoothing = glat;
            mStep = step;
        }

        /// <summary>
        /// Constructor of Parabola class without further settings.
        /// Use it only for starting point calculation.
        /// </summary>
        private Parabola(List<Point2d> points)
        {
            mPoints = points;
        }

        /// <summary>
        /// Start of the parabola computation.
        /// </summary>
        /// <param name="pointsAkima">Points, class Point2d (List<List<Point2d>>) of the Akima-algorithm</param>
        /// <param name="step">Start parameter. Size of the segments (units are equal to current akima-line points units) </param>
        /// <param name="glat">Measure of the level of smoothing computed akima-line.</param>
        /// <returns>List of Point2d.</returns>
        public static List<Point2d> ComputeParabola(List<Point2d> pointsAkima, double step, double glat)
        {
            // Only points 0..2 are sampled, although the fit uses every point.
            if (pointsAkima.Count < 3)
            {
                throw new ArgumentException("Es sind zu wenig Punkte für die Interpolation.");
            }
            Parabola par = new Parabola(pointsAkima, step, glat);
            List<double> ParabolParameters = par.ComputeParabolaParameter();
            return par.ComputeParabolaPoints(ParabolParameters);
        }


        /// <summary>
        /// Computes Parabola slope on the first two segments of the akima-line.
        /// </summary>
        /// <param name="pointsAkima">Points, class Point2d (List<List<Point2d>>) of the Akima-algorithm</param>
        /// <returns>List of the doubles 4 values: first value east - linear first quartic equation;
        /// second value east - sqarewted first quartic equation; third value north - linear 
        /// second quartic equation; fourth value - squared second quartic equation.</returns>
        public static List<double> ComputeParabola(List<Point2d> pointsAkima)
        {
            if (pointsAkima.Count < 3)
            {
                throw new ArgumentException("Es sind zu wenig Punkte für die Interpolation.");
            }
            // Returns b and c for each axis, east first, then north; the derivative at s is b +
            // 2cs. The intercepts are not returned.
            List<double> PktAbl = new List<double>();
            Parabola par = new Parabola(pointsAkima);
            List<double> ParabolParameters = par.ComputeParabolaParameter();
            PktAbl.Add(par.mLinearEast);
            PktAbl.Add(par.mQuadraticEast);
            PktAbl.Add(par.mLinearNorth);
            PktAbl.Add(par.mQuadraticNorth);
            return PktAbl;
        }
        /// <summary>
        /// Parabola parameters computing.
        /// </summary>
        /// <returns>List of distance between points, projected on akima-line.</returns>
        private List<double> ComputeParabolaParameter()
        {
            List<double> distanzListe = new List<double>();
            int PkAnzahl = mPoints.Count;

            distanzListe.Add(0);
            double dist = 0;

            for (int i = 1; i < mPoints.Count; i++)
            {
                dist = Utils.Distance2d(mPoints[i].East, mPoints[i].North, mPoints[i - 1].East, mPoints[i - 1].North);

                if (i == 1)
                {
                    distanzListe.Add(dist);
                }
                else
                {
                    dist = dist + distanzListe[i - 1];
                    distanzListe.Add(dist);
                }
            }

            double x_1 = distanzListe[1];
            double x_2 = distanzListe[2] - distanzListe[1];
            // For example, chords 1 and 3 give 3 > 2, so offsets are quartered instead of halved.
            if (x_1 > 2 * x_2 || x_2 > 2 * x_1)
            {
                mRedFaktor = 4;
            }

            if (mPoints.Count == distanzListe.Count)
            {
                // Rows alternate east and north. East unknowns sit in columns 0-2 and north in
                // 3-5, so the two fits stay independent. The least-squares solution uses the
                // normal equations X = (AᵀA)⁻¹AᵀL. With three points at distinct parameters, the
                // six equations fix the six unknowns and the parabola passes through every point.
                // Two equal points repeat a parameter and make AᵀA singular.
                Matrix A = new Matrix(PkAnzahl * 2, 6);
                Matrix L = new Matrix(PkAnzahl * 2, 1);
                int w = 0;
                for (int i = 0; i < (PkAnzahl * 2); i = i + 2)
                {
                    A[i, 0] = 1;
                    A[i, 1] = distanzListe[w];
                    A[i, 2] = Math.Pow(distanzListe[w], 2);
                    A[i, 3] = 0;
                    A[i, 4] = 0;
                    A[i, 5] = 0;
                    A[i + 1, 0] = 0;
                    A[i + 1, 1] = 0;
                    A[i + 1, 2] = 0;
                    A[i + 1, 3] = 1;
                    A[i + 1, 4] = distanzListe[w];
                    A[i + 1, 5] = Math.Pow(distanzListe[w], 2);
                    L[i, 0] = mPoints[w].East;
                    L[i + 1, 0] = mPoints[w].North;
                    w++;
                }
                Matrix X = new Matrix(6, 1);
                Matrix B = new Matrix(6, PkAnzahl * 2);
                B = Matrix.Transpose(A);

                Matrix Q = new Matrix(6, 6);
                Q = B * A;
                Q = Q.Inverse();

                Matrix S = new Matrix(6, 6);
                S = Q * B;

                X = S * L;

                mIntersectEast = X[0, 0];
                mLinearEast = X[1, 0];
                mQuadraticEast = X[2, 0];
                mIntersectNorth = X[3, 0];
                mLinearNorth = X[4, 0];
                mQuadraticNorth = X[5, 0];
            }
            else
            {
                throw new ArithmeticException(" Anzahl der Parameter muss gleich sein, sonst kommt der Fehler in der Matrix - Berechnung");
            }
            return distanzListe;
        }
        /// <summary>
        /// Points computing.
        /// </summary>
        /// <param name="distParam">List of projected distanses between points (List<double>).</param>
        /// <returns>List of the points (List<Point2d>).</returns>
        private List<Point2d> ComputeParabolaPoints(List<double> distParam)
        {
            List<Point2d> PktListe2 = new List<Point2d>();
            List<Point2d> PktListe1 = new List<Point2d>();
            List<double> steps = new List<double>();
            // Samples lie at multiples of mStep along the parameter. Any sample within 1e-5 of the
            // chord end, or beyond it, is skipped, and the end itself is appended exactly.
            double st = 0;
            int cnt = 1;
            //erster und zweiter Punkt
            while (st < distParam[1])
            {
                st = mStep * cnt;
                cnt++;
                if (Utils.AreEqual(st, distParam[1], 0.00001) || st > distParam[1])
                {
                    break;
                }
                else
                {
                    steps.Add(st);
                }
            }
            steps.Add(distParam[1]);
            ComputePoints(PktListe1, steps, mPoints[0], mPoints[1]);
            PktListe1 = DouglasPeucker.Generalisation(PktListe1, mSmoothing, false);
            PktListe2.AddRange(PktListe1);
            PktListe1.Clear();
            steps.Clear();

            //zweiter und dritter Punkt
            st = distParam[1];
            // cnt is not reset, so this chord continues with the multiple after the one that ended
            // the first loop. With step 0.2 and a first chord of 0.5, the first loop samples 0.2
            // and 0.4, 0.6 ends it, and this loop starts at 0.8.
            while (st < distParam[2])
            {
                st = mStep * cnt;
                cnt++;
                if (Utils.AreEqual(st, distParam[2], 0.00001) || st > distParam[2])
                {
                    break;
                }
                else
                {
                    steps.Add(st);
                }
            }
            steps.Add(distParam[2]);
            ComputePoints(PktListe1, steps, mPoints[1], mPoints[2]);
            PktListe1 = DouglasPeucker.Generalisation(PktListe1, mSmoothing, false);
            // Point 1 already ends the first half.
            PktListe1.RemoveAt(0);
            PktListe2.AddRange(PktListe1);

            return PktListe2;
        }

        /// <summary>
        /// Method computes curved spot between mPoints[0] and mPoints[1] and between mPoints[1] and mPoints[2].
        /// </summary>
        /// <param name="PktListe">List the computed points are added to</param>
        /// <param name="lis">parameter values along the line</param>
        /// <param name="start">start point of the segment</param>
        /// <param name="ende">end point of the segment</param>
        private void ComputePoints(List<Point2d> PktListe, List<double> lis, Point2d start, Point2d ende)
        {
            // Adds start, then the reduced parabola samples, then ende.
            PktListe.Add(start);
            foreach (double i in lis)
            {
                Point2d PktParabolPoints = new Point2d();
                Point2d vekPkt = new Point2d();
                PktParabolPoints.East = mIntersectEast + (mLinearEast * (i)) + (mQuadraticEast * (Math.Pow(i, 2)));
                PktParabolPoints.North = mIntersectNorth + (mLinearNorth * (i)) + (mQuadraticNorth * (Math.Pow(i, 2)));
                if (mReduktion)
                {
                    double orthDist = 0;
                    Point2d orthoPt = VertDist(start, ende, PktParabolPoints, ref orthDist);
                    // A sample lying on the chord, or whose foot is a chord end point, has
                    // distance 0 and is left out.
                    if (orthDist != 0)
                    {
                        vekPkt = PktParabolPoints - orthoPt;
                        vekPkt = vekPkt.GetUnifiedVector2d();
                        // The foot is kept and the offset shrinks: 0.6 off the chord with factor 2
                        // ends up 0.3 off, on the same side.
                        orthDist = orthDist / mRedFaktor;
                        PktParabolPoints.East = orthoPt.East + (vekPkt.East * orthDist);
                        PktParabolPoints.North = orthoPt.North + (vekPkt.North * orthDist);
                        PktListe.Add(PktParabolPoints);
                    }
                }
                else
                {
                    PktListe.Add(PktParabolPoints);
                }
            }
            PktListe.Add(ende);
        }

        /// <summary>
        /// Returns orthogonal from a point to a line. Line lays on 2 points.
        /// </summary>
        /// <param name="Bp1">first point of the line</param>
        /// <param name="Bp2">second point of the line</param>
        /// <param name="p">point to project</param>
        /// <param name="dist">distance from the point to its foot on the line</param>
        /// <returns>foot of the perpendicular on the line</returns>
        private Point2d VertDist(Point2d Bp1, Point2d Bp2, Point2d p, ref double dist)
        {
            // Finds the foot on the infinite line through Bp1 and Bp2, unlike the segment distance
            // in DouglasPeucker. Vertical and horizontal lines are branched off because the slope
            // t1 or its negative inverse t2 would be undefined. For example, Bp1 (0,0), Bp2 (2,2)
            // and p (0,2) give foot (1,1) and dist √2.
            Point2d point = new Point2d();
            double vekX = Bp2.East - Bp1.East;
            double vekY = Bp2.North - Bp1.North;
            if (vekX == 0 && vekY == 0)
            {
                throw new System.ArgumentException("The points are equal.");
            }
            else if (vekX == 0)
            {
                dist = Math.Abs(p.East - Bp1.East);
                point.East = Bp1.East;
                point.North = p.North;
                return point;
            }
            else if (vekY == 0)
            {
                dist = Math.Abs(p.North - Bp1.North);
                point.East = p.East;
                point.North = Bp1.North;
                return point;
            }
            else
            {
                double t1 = vekY / vekX;
                double t2 = -1 / t1;
                point.East = ((Bp1.North - p.North - t1 * Bp1.East + t2 * p.East) / (t2 - t1));
                point.North = p.North + t2 * (point.East - p.East);
                // A foot matching either base point reports distance 0, which makes ComputePoints
                // drop that sample.
                if (point.Equals2d(Bp1))
                {
                    dist = 0;
                    point.East = Bp1.East;
                    point.North = Bp1.North;
                    return point;
                }
                else if (point.Equals2d(Bp2))
                {
                    dist = 0;
                    point.East = Bp2.East;
                    point.North = Bp2.North;
                    return point;
                }
                else
                {
                    double dX = point.East - p.East;
                    double dY = point.North - p.North;
                    dist = Math.Sqrt(Math.Pow(dX, 2) + Math.Pow(dY, 2));
                    return point;
                }
            }
        }
    }
}
