/*
 * Interpolates every polyline in a list of polylines with an Akima-style cubic Hermite spline. The
 * parameter is the cumulative chord length. Each line goes through five steps: its chord slopes
 * are worked out per coordinate, tangents are blended at the points, end tangents come either from
 * a least-squares parabola (open lines) or from wrap-around chords (closed lines), each segment is
 * sampled, and the samples are thinned with DouglasPeucker before being joined. Lines with fewer
 * than two points are left out of the result, two-point lines are copied unchanged, and
 * three-point lines are handed to Parabola.ComputeParabola. ComputeAkimaList changes mTension,
 * mStep and mSmoothing while it runs and restores them for each line and each segment.
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace AkimaSpline
{
    /// <summary>
    /// Instances exist only inside the static ComputeAkima overloads, so every call works on its
    /// own copy of the settings.
    /// </summary>
    public class Akima : Object
    {
        /// <summary>
        /// Scales both Hermite tangent basis functions, so a value below 1 shortens the tangents
        /// and flattens each segment toward its chord.
        /// </summary>
        private double mTension = 0.4;
        /// <summary>
        /// Replaces mTension for the whole of a line whose first and last points are equal.
        /// </summary>
        private double mTensionCircle = 0.2;
        /// <summary>
        /// When false, the blending weights ignore neighbouring chord lengths and depend only on
        /// slope differences.
        /// </summary>
        private bool mUseDistWeight = true;
        /// <summary>
        /// Spacing of the sample parameters, in the same length units as the cumulative chord
        /// distances; no public member changes it.
        /// </summary>
        private double mStep = 0.2;
        /// <summary>
        /// Tolerance handed to DouglasPeucker.Generalisation when the samples of a segment or a
        /// parabola are thinned.
        /// </summary>
        private double mSmoothing = 0.01;
        /// <summary>
        /// Input lines; a closed four-point line in this list gets points inserted into it by
        /// PunkteEinfuegen.
        /// </summary>
        List<List<Point2d>> mPointListen;

        public bool UseDistWeight
        {
            get { return mUseDistWeight; }
            set { mUseDistWeight = value; }
        }

        /// <summary>
        /// Keeps a reference to the caller's list rather than copying it.
        /// </summary>
        private Akima(List<List<Point2d>> lis)
        {
            mPointListen = lis;
        }
        /// <summary>
        /// A single tension value is used for open and closed lines alike.
        /// </summary>
        private Akima(List<List<Point2d>> lis, double tension) : this(lis)
        {
            mTension = tension;
            mTensionCircle = tension;
        }

        /// <summary>
        /// Constructor of Akima Class.
        /// mTensionCircle is set to tensionCircle.
        /// </summary>
        private Akima(List<List<Point2d>> lis, double tension, double tensionCircle, double smoot) : this(lis, tension)
        {
            // Runs after the chained constructors, so tensionCircle overrides the value that the
            // two-argument constructor copied from tension.
            mSmoothing = smoot;
            mTensionCircle = tensionCircle;
        }

        /// <summary>
        /// Constructs an interpolated spline from a given list.
        /// </summary>
        /// <param name="lis">List of Lines (List<List<Point2d>>)</param>
        /// <returns>Interpolated spline</returns>
        public static List<List<Point2d>> ComputeAkima(List<List<Point2d>> lis)
        {
            // Default tension 0.4, circle tension 0.2 and smoothing 0.01 apply.
            Akima ak = new Akima(lis);
            return ak.ComputeAkimaList();
        }

        /// <summary>
        /// Constructs an interpolated spline from a given list.
        /// </summary>
        /// <param name="lis">List of Lines (List<List<Point2d>>)</param>
        /// <param name="tension">tension of the spline</param>
        /// <returns>Interpolated spline</returns>
        public static List<List<Point2d>> ComputeAkima(List<List<Point2d>> lis, double tension)
        {
            // Circle tension is also set to tension here.
            Akima ak = new Akima(lis, tension);
            return ak.ComputeAkimaList();
        }

        /// <summary>
        /// Constructs an interpolated spline from a given list.
        /// </summary>
        /// <param name="lis">List of Lines (List<List<Point2d>>)</param>
        /// <param name="tensionCircle">tension of a circle line</param>
        /// <param name="smoothing">Generalization of the circumference</param>
        /// <returns>Interpolated spline</returns>
        public static List<List<Point2d>> ComputeAkima(List<List<Point2d>> lis, double tension, double tensionCircle, double smoothing, bool useDistWeight)
        {
            Akima ak = new Akima(lis, tension, tensionCircle, smoothing);
            // Set after construction and before ComputeAkimaList, which reads it through
            // GewichArithmMittel and SegmentSteigungen.
            ak.UseDistWeight = useDistWeight;
            return ak.ComputeAkimaList();
        }

        /// <summary>
        /// Start of splines computing.
        /// All lines of the list will be computed mathematicaly.
        /// Akima-spline need 3 points to begin computing. 
        /// If only 2 points in the given line, then no compute and the line goes with null-curvature to PointsAkimaList.
        /// If only 3 points in the given line, then line goes with the Parabola.ComputeParabola.
        /// </summary>
        /// <returns>List of the interpolated lines (List<List<Point2d>>).</returns>
        private List<List<Point2d>> ComputeAkimaList()
        {
            // One output line is produced per input line that has at least two points, so output
            // indexes can drift from input indexes when short lines are skipped.
            List<List<Point2d>> PointsAkimaList = new List<List<Point2d>>();
            // The starting settings are copied here because the loop below overwrites the fields
            // and has to restore them for each line and each segment.
            double ten = mTension;
            double smooth = mSmoothing;
            double stepNew = mStep;

            int PkAnzahl, PkAnzahl_1;
            double A32, A31, A23, A21, Abstand;
            // These working lists live outside the loop and are reused, so they are cleared after
            // each use.
            List<Point2d> pktListe1 = new List<Point2d>();
            List<Point2d> Para1a_Punkt = new List<Point2d>();
            List<double> Para = new List<double>();
            double lin, qua, lin2, qua2;
            bool closedLine = false;

            foreach (List<Point2d> lin_1 in mPointListen)
            {
                // Undoes the circle tension a previous closed line may have set.
                mTension = ten;
                mSmoothing = smooth;
                mStep = stepNew;
                List<Point2d> PointsAkima = new List<Point2d>();

                if (lin_1.Count > 1)
                {
                    if (lin_1.Count == 2)
                    {
                        PointsAkima.AddRange(lin_1);
                    }
                    else if (lin_1.Count == 3)
                    {
                        // Three points are too few for the four-chord tangent rule, so a fitted
                        // parabola is sampled instead.
                        PointsAkima = Parabola.ComputeParabola(lin_1, mStep, mSmoothing);
                    }
                    else
                    {
                        PkAnzahl = lin_1.Count;
                        // Closed lines share their first and last point, so their end tangents are
                        // built from wrap-around chords instead of a parabola.
                        closedLine = lin_1[0].Equals2d(lin_1[PkAnzahl - 1]);

                        // A closed four-point line is a triangle with only three distinct chords,
                        // which is too few for the wrap-around indexing below, so three extra
                        // points are added, giving seven.
                        if (closedLine && lin_1.Count == 4)
                        {
                            PunkteEinfuegen(lin_1);
                            PkAnzahl = lin_1.Count;
                        }
                        PkAnzahl_1 = (PkAnzahl - 1);
                        // Cumulative chord lengths: element i is the path length from the first
                        // point to point i, and it serves as the spline parameter.
                        List<double> Gewichte1 = Gewichte(lin_1);
                        // For n points this gives n-1 slopes per coordinate, that is coordinate
                        // change per unit of path length.
                        List<double> Sehnen_Steigung_east = SehnenSteigung(lin_1, Gewichte1, true);
                        List<double> Sehnen_Steigung_north = SehnenSteigung(lin_1, Gewichte1, false);
                        // Gives tangents only at interior points 2 through n-3, n-4 values in all;
                        // the branches below add two tangents at each end so that every point has
                        // one.
                        List<double> Segment_Steigung_east = SegmentSteigungen(Sehnen_Steigung_east, Gewichte1);
                        List<double> Segment_Steigung_north = SegmentSteigungen(Sehnen_Steigung_north, Gewichte1);
                        // check the slope length
                        if (Segment_Steigung_east.Count == Segment_Steigung_north.Count)
                        {
                            if (Segment_Steigung_east.Count == (Sehnen_Steigung_east.Count - 3))
                            {
                                if (closedLine)
                                {
                                    double dist_group_1 = 1;
                                    double dist_group_2 = 1;
                                    double dist_group_3 = 1;
                                    double dist_group_4 = 1;
                                    // The closed-line tension stays in force for every segment of
                                    // this line.
                                    mTension = mTensionCircle;
                                    // Parameter lengths around the closure point: the last chord,
                                    // and the first and second chords.
                                    dist_group_1 = Gewichte1[Gewichte1.Count - 1] - Gewichte1[Gewichte1.Count - 2];
                                    dist_group_2 = Gewichte1[1] - Gewichte1[0];
                                    dist_group_3 = Gewichte1[1] - Gewichte1[0];
                                    dist_group_4 = Gewichte1[2] - Gewichte1[1];
                                    // With n points, chord index PkAnzahl_1-1 is the last chord,
                                    // which ends at the point shared with the start, so these four
                                    // chords straddle point 0 and give its tangent; the next call
                                    // shifts by one for point 1.
                                    A32 = GewichArithmMittel(Sehnen_Steigung_east[PkAnzahl_1 - 2], Sehnen_Steigung_east[PkAnzahl_1 - 1], Sehnen_Steigung_east[0], Sehnen_Steigung_east[1], dist_group_1, dist_group_2);
                                    A23 = GewichArithmMittel(Sehnen_Steigung_east[PkAnzahl_1 - 1], Sehnen_Steigung_east[0], Sehnen_Steigung_east[1], Sehnen_Steigung_east[2], dist_group_3, dist_group_4);
                                    A31 = GewichArithmMittel(Sehnen_Steigung_north[PkAnzahl_1 - 2], Sehnen_Steigung_north[PkAnzahl_1 - 1], Sehnen_Steigung_north[0], Sehnen_Steigung_north[1], dist_group_1, dist_group_2);
                                    A21 = GewichArithmMittel(Sehnen_Steigung_north[PkAnzahl_1 - 1], Sehnen_Steigung_north[0], Sehnen_Steigung_north[1], Sehnen_Steigung_north[2], dist_group_3, dist_group_4);
                                    // Inserting at 0 and then 1 places the start tangents ahead of
                                    // the interior ones in point order.
                                    Segment_Steigung_east.Insert(0, A32);
                                    Segment_Steigung_east.Insert(1, A23);
                                    Segment_Steigung_north.Insert(0, A31);
                                    Segment_Steigung_north.Insert(1, A21);
                                    // The second difference is negative, but GewichArithmMittel
                                    // squares the ratio built from it, so only its size matters.
                                    dist_group_1 = Gewichte1[Gewichte1.Count - 2] - Gewichte1[Gewichte1.Count - 3];
                                    dist_group_2 = Gewichte1[Gewichte1.Count - 2] - Gewichte1[Gewichte1.Count - 1];
                                    // The tangent at point n-2 uses the last three chords plus the
                                    // first chord, wrapping across the closure.
                                    A32 = GewichArithmMittel(Sehnen_Steigung_east[PkAnzahl_1 - 3], Sehnen_Steigung_east[PkAnzahl_1 - 2], Sehnen_Steigung_east[PkAnzahl_1 - 1], Sehnen_Steigung_east[0], dist_group_1, dist_group_2);
                                    A31 = GewichArithmMittel(Sehnen_Steigung_north[PkAnzahl_1 - 3], Sehnen_Steigung_north[PkAnzahl_1 - 2], Sehnen_Steigung_north[PkAnzahl_1 - 1], Sehnen_Steigung_north[0], dist_group_1, dist_group_2);
                                    Segment_Steigung_east.Insert(Segment_Steigung_east.Count, A32);
                                    // The last point is the first point again, so it reuses the
                                    // tangent at point 0 and the curve closes without a kink.
                                    Segment_Steigung_east.Insert(Segment_Steigung_east.Count, Segment_Steigung_east[0]);
                                    Segment_Steigung_north.Insert(Segment_Steigung_north.Count, A31);
                                    Segment_Steigung_north.Insert(Segment_Steigung_north.Count, Segment_Steigung_north[0]);
                                }
                                else
                                {
                                    double dist_group_1 = 1;
                                    double dist_group_2 = 1;
                                    // Least-squares parabola through the first three points; the
                                    // four returned values are the linear and quadratic
                                    // coefficients for east, then for north, in path length.
                                    Para1a_Punkt.Add(lin_1[0]);
                                    Para1a_Punkt.Add(lin_1[1]);
                                    Para1a_Punkt.Add(lin_1[2]);

                                    Para = Parabola.ComputeParabola(Para1a_Punkt);
                                    if (Para.Count == 4)
                                    {
                                        dist_group_1 = Gewichte1[1];
                                        dist_group_2 = Gewichte1[2] - Gewichte1[1];
                                        // Derivative b + 2cs of the parabola at s = 0, the start
                                        // point.
                                        lin = Para[0] + 2 * Para[1] * Gewichte1[0];
                                        lin2 = Para[0] + 2 * Para[1] * Gewichte1[1];
                                        // The tangent at point 1 blends as if the parabola slope
                                        // at the start were the chord before the first chord.
                                        lin2 = GewichArithmMittel(lin, Sehnen_Steigung_east[0], Sehnen_Steigung_east[1], Sehnen_Steigung_east[2], dist_group_1, dist_group_2);
                                        // The start tangent is weighted 1:2 between the parabola
                                        // slope and the first chord slope; for example, parabola
                                        // slope 3 and chord slope 0 give 1.
                                        lin = (lin + (Sehnen_Steigung_east[0] * 2)) / 3;
                                        qua = Para[2] + 2 * Para[3] * Gewichte1[0];
                                        qua2 = Para[2] + 2 * Para[3] * Gewichte1[1];
                                        qua2 = GewichArithmMittel(qua, Sehnen_Steigung_north[0], Sehnen_Steigung_north[1], Sehnen_Steigung_north[2], dist_group_1, dist_group_2);
                                        qua = (qua + (Sehnen_Steigung_north[0] * 2)) / 3;
                                        Segment_Steigung_east.Insert(0, lin);
                                        Segment_Steigung_east.Insert(1, lin2);
                                        Segment_Steigung_north.Insert(0, qua);
                                        Segment_Steigung_north.Insert(1, qua2);
                                    }
                                    else
                                    {
                                        throw new ArgumentException("Fehler in der Berechnung. Parabel-Parameter muessen immer 4 sein; 2 für X und 2 für Y!");
                                    }
                                    // Clearing is needed because the same lists take the next
                                    // three points; without it the end fit would run on six
                                    // points.
                                    Para1a_Punkt.Clear();
                                    Para.Clear();

                                    Para1a_Punkt.Add(lin_1[PkAnzahl - 3]);
                                    Para1a_Punkt.Add(lin_1[PkAnzahl - 2]);
                                    Para1a_Punkt.Add(lin_1[PkAnzahl - 1]);

                                    // The end parabola is parameterised from 0 at point n-3, so
                                    // the last point sits at d1+d2 and the middle point at d1.
                                    dist_group_1 = lin_1[PkAnzahl - 3].DistanceTo2d(lin_1[PkAnzahl - 2]);
                                    dist_group_2 = lin_1[PkAnzahl - 2].DistanceTo2d(lin_1[PkAnzahl - 1]);

                                    Para = Parabola.ComputeParabola(Para1a_Punkt);
                                    if (Para.Count == 4)
                                    {
                                        // Derivative of the end parabola at the last point.
                                        lin = Para[0] + 2 * Para[1] * (dist_group_1 + dist_group_2);
                                        lin2 = Para[0] + 2 * Para[1] * dist_group_1;
                                        // The tangent at point n-2 blends as if the parabola end
                                        // slope were the chord after the last chord.
                                        lin2 = GewichArithmMittel(Sehnen_Steigung_east[PkAnzahl_1 - 3], Sehnen_Steigung_east[PkAnzahl_1 - 2], Sehnen_Steigung_east[PkAnzahl_1 - 1], lin, dist_group_1, dist_group_2);
                                        // The end tangent is weighted 1:2 between the parabola
                                        // slope and the last chord slope.
                                        lin = (lin + (Sehnen_Steigung_east[(Sehnen_Steigung_east.Count - 1)] * 2)) / 3;
                                        qua = Para[2] + 2 * Para[3] * (dist_group_1 + dist_group_2);
                                        qua2 = Para[2] + 2 * Para[3] * dist_group_1;
                                        qua2 = GewichArithmMittel(Sehnen_Steigung_north[PkAnzahl_1 - 3], Sehnen_Steigung_north[PkAnzahl_1 - 2], Sehnen_Steigung_north[PkAnzahl_1 - 1], qua, dist_group_1, dist_group_2);
                                        qua = (qua + (Sehnen_Steigung_north[(Sehnen_Steigung_north.Count - 1)] * 2)) / 3;
                                        // The end tangents are appended in point order: n-2, then
                                        // n-1.
                                        Segment_Steigung_east.Insert(Segment_Steigung_east.Count, lin2);
                                        Segment_Steigung_east.Insert(Segment_Steigung_east.Count, lin);
                                        Segment_Steigung_north.Insert(Segment_Steigung_north.Count, qua2);
                                        Segment_Steigung_north.Insert(Segment_Steigung_north.Count, qua);
                                    }
                                    else
                                    {
                                        throw new ArgumentException("Fehler in der Berechnung. Parabel-Parameter muessen immer 4 sein; 2 für X und 2 für Y!");
                                    }
                                    Para1a_Punkt.Clear();
                                    Para.Clear();
                                }
                                // There must be exactly one tangent per point and coordinate,
                                // because segment nF reads the tangents at nF and nF+1.
                                if (PkAnzahl == Segment_Steigung_east.Count && PkAnzahl == Segment_Steigung_north.Count)
                                {

                                    for (int nF = 0; nF <= PkAnzahl - 2; nF++)
                                    {
                                        mStep = stepNew;
                                        mSmoothing = smooth;

                                        // The tangents are slopes per unit of path length, and the
                                        // basis functions use t from 0 to 1, so multiplying by the
                                        // segment's parameter length converts them to that unit
                                        // interval.
                                        Abstand = (Gewichte1[nF + 1] - Gewichte1[nF]);
                                        A32 = (Abstand * Segment_Steigung_east[nF]);
                                        A23 = (Abstand * Segment_Steigung_east[nF + 1]);
                                        A31 = (Abstand * Segment_Steigung_north[nF]);
                                        A21 = (Abstand * Segment_Steigung_north[nF + 1]);

                                        // Each segment's list starts and ends with the original
                                        // points, so the input points always survive before any
                                        // thinning.
                                        pktListe1.Add(lin_1[nF]);

                                        // Interior sample positions, already normalised to t in
                                        // (0, 1).
                                        List<double> parLis = parDist(Gewichte1[nF], Gewichte1[nF + 1], mStep);
                                        foreach (double Gewicht in parLis)
                                        {
                                            Point2d pk = new Point2d();

                                            // The cubic Hermite basis: h00 weights the start
                                            // point, 1-h00 equals h01 and weights the end point,
                                            // and the other two weight the scaled tangents. At
                                            // t=0.5 with tension 0.4 the values are 0.5, 0.5, 0.05
                                            // and -0.05.
                                            lin = GewichtFkt_go(Gewicht);
                                            qua = 1 - lin;
                                            lin2 = GewichtFkt_ho(Gewicht);
                                            qua2 = GewichtFkt_h1(Gewicht);
                                            pk.East = (lin_1[nF].East * lin) + (lin_1[nF + 1].East * qua) + (A32 * lin2) + (A23 * qua2);
                                            pk.North = (lin_1[nF].North * lin) + (lin_1[nF + 1].North * qua) + (A31 * lin2) + (A21 * qua2);
                                            pktListe1.Add(pk);
                                        }
                                        pktListe1.Add(lin_1[nF + 1]);

                                        // Segments shorter than 5 units are thinned with the finer
                                        // tolerance 0.005.
                                        if (Gewichte1[nF + 1] - Gewichte1[nF] < 5)
                                        {
                                            mStep = 0.05;
                                            mSmoothing = 0.005;
                                        }

                                        // Segments with a parameter length of 1 or less keep every
                                        // sample; longer ones are thinned with the odd-count
                                        // option.
                                        if ((Gewichte1[nF + 1] - Gewichte1[nF]) > 1)
                                        {
                                            pktListe1 = DouglasPeucker.Generalisation(pktListe1, mSmoothing, true);
                                        }
                                        if (nF == 0)
                                        {
                                            PointsAkima.AddRange(pktListe1);
                                            pktListe1.Clear();
                                        }
                                        else
                                        {
                                            // Drops the start point, which is the same as the
                                            // previous segment's end point, so that joins are not
                                            // duplicated.
                                            pktListe1.RemoveAt(0);
                                            PointsAkima.AddRange(pktListe1);
                                            pktListe1.Clear();
                                        }
                                    }
                                }
                                else
                                {
                                    throw new ArithmeticException("Fehler in der Berechnung." +
                                        "Parabel-Steigungen am Anfang und Ende wurden hinzugefügt und ihre Anzahl für X und Y muss gleich sein!");
                                }
                            }
                            else
                            {
                                throw new ArithmeticException("Fehler in der Berechnung. " +
                                    "Anzahl der Segmentgradienten muss der Anzahl der Sehnem-Ableitungen - 3 sein!");
                            }
                        }
                        else
                        {
                            throw new ArithmeticException("Fehler in der Berechnung. " +
                                "Anzahl der Sehnen-Steigungen für X und Y muss gleich sein!");
                        }
                    }
                    // Three-point and two-point lines also land here; lines with zero or one point
                    // never reach this line.
                    PointsAkimaList.Add(PointsAkima);
                }
            }
            return PointsAkimaList;
        }
        /// <summary>
        /// Merges the points between two points in a closed Akima-line.
        /// The first point unchanged is in the list.
        /// To make the curve from the corner of a closed line 'curvy' 
        /// large number of points in the list are needed.
        /// If a line is only 4 points long, 
        /// then it is not possible to compute a 'curvy' spline.
        /// Therefore, this method insert the points between the exciting two Points.
        /// After this, the spline will be 'curvy'.
        /// </summary>
        /// <param name="lis">spline, list of the Point2d (List)</param>
        private void PunkteEinfuegen(List<Point2d> lis)
        {
            bool closed = lis[0].Equals2d(lis[lis.Count - 1]);

            if (lis.Count == 4)
            {
                if (closed)
                {
                    // Extra distance past the midpoint of an edge at which each new point is
                    // placed.
                    double step = 0.1;
                    Point2d pk1 = new Point2d();
                    Point2d pk2 = new Point2d();
                    Point2d pk3 = new Point2d();

                    // Midpoint of the edge p0 to p1; the new point lies on the ray from the
                    // opposite vertex p2 through that midpoint, at distance di + 0.1 from p2, so
                    // it bows slightly outward.
                    Point2d tmp = new Point2d((lis[0].East + lis[1].East) / 2, (lis[0].North + lis[1].North) / 2);
                    double di = (tmp - lis[2]).Length2d;
                    tmp = (tmp - lis[2]).GetUnifiedVector2d();
                    pk1.East = lis[2].East + (tmp.East * (step + di));
                    pk1.North = lis[2].North + (tmp.North * (step + di));

                    // Same construction for the edge p1 to p2, measured from the opposite vertex
                    // p0.
                    tmp.East = (lis[1].East + lis[2].East) / 2;
                    tmp.North = (lis[1].North + lis[2].North) / 2;
                    di = (tmp - lis[0]).Length2d;
                    tmp = (tmp - lis[0]).GetUnifiedVector2d();
                    pk2.East = lis[0].East + (tmp.East * (step + di));
                    pk2.North = lis[0].North + (tmp.North * (step + di));

                    // Same construction for the edge p2 to p3; p3 equals p0, so the opposite
                    // vertex is p1.
                    tmp.East = (lis[2].East + lis[3].East) / 2;
                    tmp.North = (lis[2].North + lis[3].North) / 2;
                    di = (tmp - lis[1]).Length2d;
                    tmp = (tmp - lis[1]).GetUnifiedVector2d();
                    pk3.East = lis[1].East + (tmp.East * (step + di));
                    pk3.North = lis[1].North + (tmp.North * (step + di));

                    // Each insert shifts the later points, so indexes 1, 3 and 5 give p0, pk1, p1,
                    // pk2, p2, pk3, p3.
                    lis.Insert(1, pk1);
                    lis.Insert(3, pk2);
                    lis.Insert(5, pk3);

                    if (lis.Count != 7)
                    {
                        throw new ArithmeticException("Die Punkte sind falsch eingefuegt.");
                    }
                }
                else
                {
                    throw new ArithmeticException("Die Linie ist NICHT geschlossen.");
                }
            }
            else
            {
                throw new ArithmeticException("Es sind mehr als 4 Punkte in der Linie.");
            }
        }
        /// <summary>
        /// Computes the weighted average for akima
        /// </summary>
        /// <param name="vor">positions of the before point (x or east)</param>
        /// <param name="q">positions of the actual point (x or east)</param>
        /// <param name="nach">positions of the next point (x or east)</param>
        /// <param name="nach1">positions of the point after the next one (x or east)</param>
        /// <param name="distVor">distance between the before and the actual point (x or east)</param>
        /// <param name="distNach">distance between the actual and the next point (x or east)</param>
        /// <returns>double</returns>
        private double GewichArithmMittel(double vor, double q, double nach, double nach1, double distVor, double distNach)
        {
            // The ratio of parameter lengths is squared below, so its sign does not matter.
            double dist = distVor / distNach;
            if (!mUseDistWeight)
            {
                dist = 1;
            }
            //Uqi = (ai+1(qi)-ai(qi))/si
            //Uqi-1=(ai(qi-1)-ai-1(qi-1))/si-1

            double gew_Vor = Math.Abs(((nach1 - nach) * dist) * dist);
            // gew_Vor, built from the later slope change, weights q, and gew_Nach, built from the
            // earlier slope change, weights nach. For example, vor=0, q=1, nach=3, nach1=3 gives
            // weights 0 and 1 and the result 3.
            double gew_Nach = Math.Abs(q - vor);
            if (gew_Vor == 0 && gew_Nach == 0)
            {
                // When both differences are zero the weights would divide zero by zero, so the
                // plain mean of q and nach is used instead.
                return (q + nach) / 2;
            }
            return ((q * gew_Vor) + (nach * gew_Nach)) / (gew_Vor + gew_Nach);

        }
        /// <summary>
        /// Returns the normalised sample positions strictly between two parameter values, leaving
        /// out both ends.
        /// </summary>
        private List<double> parDist(double gew_1, double gew_2, double step)
        {
            List<double> par = new List<double>();
            double dist = gew_2 - gew_1;
            int n;
            double m = gew_1;
            double k = step;
            int l = 1;

            // When the truncated count is even, 2 is added and the interval is split evenly. For
            // example, length 2 with step 0.5 gives n=6, five samples spaced 1/3; a length shorter
            // than the step gives n=2 and one midpoint sample. An odd count keeps the raw step.
            n = (int)(dist / step);
            if (n % 2 == 0)
            {
                n += 2;
                k = dist / n;
            }
            while (m < gew_2)
            {
                m = gew_1 + (k * l);
                l++;
                // A sample within 0.00001 of the end is dropped, so no sample lands on the segment
                // end, which the caller adds separately.
                if (Utils.AreEqual(m, gew_2, 0.00001) || m > gew_2)
                {
                    break;
                }
                else
                {
                    par.Add(m);
                }
            }
            List<double> per = new List<double>();
            foreach (double p in par)
            {
                // Maps into (0, 1); equal inputs produce no samples, so this division never runs
                // on a zero length.
                per.Add((p - gew_1) / dist);
            }
            return per;
        }
        /// <summary>
        /// Factor which appears as weighting in akima-polynomial coefficients. 
        /// It depends on chord lengths to get a 'curvy' look.
        /// </summary>
        /// <param name="lis">List of the Points</param>
        /// <returns>List of factors (List<double>)</returns>
        private List<double> Gewichte(List<Point2d> lis)
        {
            // Starts at 0 and adds Utils.Distance2d for each consecutive pair; for example, steps
            // of 5 and 6 give 0, 5, 11.
            List<double> Gewlis = new List<double>();
            int tmp = lis.Count;
            Gewlis.Add(0);
            double dist = 0;
            for (int i = 1; i < lis.Count; i++)
            {
                dist = Utils.Distance2d(lis[i].East, lis[i].North, lis[i - 1].East, lis[i - 1].North);
                if (i == 1)
                {
                    Gewlis.Add(dist);
                }
                else
                {
                    dist = dist + Gewlis[i - 1];
                    Gewlis.Add(dist);
                }
            }
            return Gewlis;
        }

        /// <summary>
        /// Slope
        /// </summary>
        /// <param name="lis">List of the Points (List<Point2d>)</param>
        /// <param name="param">List of the parameters (List<double>)</param>
        /// <param name="east">true-coordinates east or false-coordinates north</param>
        /// <returns>List of Chord Slopes (List<double>)</returns>
        private List<double> SehnenSteigung(List<Point2d> lis, List<double> param, bool east)
        {
            // Repeated consecutive points make the parameter step zero, which under double
            // division yields infinity or NaN rather than an exception.
            List<double> lis1 = new List<double>();
            for (int i = 1; i < lis.Count; i++)
            {
                if (east)
                {
                    lis1.Add((lis[i].East - lis[i - 1].East) / (param[i] - param[i - 1]));
                }
                else
                {
                    lis1.Add((lis[i].North - lis[i - 1].North) / (param[i] - param[i - 1]));
                }
            }

            if (lis1.Count == (lis.Count - 1))
            {
                return lis1;
            }
            else
            {
                throw new ArithmeticException("Segmentenanzahl ungleich Punktanzahl - 1.");
            }
        }
        /// <summary>
        /// The i-th result is the tangent at point i+1, blended from chords i and i+1 and weighted
        /// by the slope changes on either side.
        /// </summary>
        private List<double> SegmentSteigungen(List<double> sehSteig, List<double> gew)
        {
            List<double> lis = new List<double>();
            double U_i_1, U_i;
            double dist = 1;
            //Uqi = (ai+1(qi)-ai(qi))/si
            //Uqi-1=(ai(qi-1)-ai-1(qi-1))/si-1

            for (int i = 1; i < (sehSteig.Count - 2); i++)
            {
                // Squared parameter lengths of chords i+1 and i; their ratio scales the weight on
                // the later slope change.
                U_i_1 = Math.Pow((gew[i + 2] - gew[i + 1]), 2);
                U_i = Math.Pow((gew[i + 1] - gew[i]), 2);
                dist = U_i / U_i_1;

                if (!mUseDistWeight)
                {
                    dist = 1;
                }
                // adi weights the earlier chord slope and ai weights the later one. For example,
                // uniform spacing with slopes 0, 1, 1, 2 gives adi=1 and ai=1, so the tangent is
                // 1.
                double adi = Math.Abs((sehSteig[i + 2] - sehSteig[i + 1]) * dist);
                double ai = Math.Abs(sehSteig[i] - sehSteig[i - 1]);

                if (adi == 0 && ai == 0)
                {
                    // Avoids 0/0 on locally straight or evenly curved runs; slopes 0, 0, 1, 1 give
                    // 0.5.
                    lis.Add((sehSteig[i] + sehSteig[i + 1]) / 2);
                }
                else
                {
                    lis.Add((sehSteig[i] * adi + sehSteig[i + 1] * ai) / (adi + ai));
                }
            }
            if ((sehSteig.Count - 3) == lis.Count)
            {
                return lis;
            }
            else
            {
                throw new ArithmeticException("SegmentenSteigungen=Anzahl der Segmenten - 3.");
            }
        }

        //Gewichtsfunktionen h00 und h01, Verschiebung um 0.5 Abstand
        private double GewichtFkt_go(double t)
        {
            // Equal to 2t³ - 3t² + 1 written around t=0.5; it is 1 at t=0 and 0 at t=1.
            return 0.5 - 1.5 * (t - 0.5) + 2 * Math.Pow((t - 0.5), 3);
        }
        //Gewichtsfunktion h10, Gewichtungsfaktor tension
        private double GewichtFkt_ho(double t)
        {
            // t(t-1)² is the start-tangent basis; it is zero at both ends with slope 1 at t=0, and
            // mTension scales it.
            return t * (Math.Pow((t - 1), 2)) * mTension;
        }
        //Gewichtsfunktion h11, Gewichtungsfaktor tension
        private double GewichtFkt_h1(double t)
        {
            // t²(t-1) is the end-tangent basis; it is zero at both ends with slope 1 at t=1, and
            // mTension scales it.
            return (Math.Pow(t, 2)) * (t - 1) * mTension;
        }
    }
}
