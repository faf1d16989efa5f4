using System.Collections.Generic;
using System.Linq;
using AkimaSpline;
using Xunit;

namespace CsTests.AkimaSpline
{
    public class GeneralisationTests
    {
        private static List<Point2d> Line(params double[] eastNorth)
        {
            var points = new List<Point2d>();
            for (int i = 0; i < eastNorth.Length; i += 2)
                points.Add(new Point2d(eastNorth[i], eastNorth[i + 1]));
            return points;
        }

        [Fact]
        public void DouglasPeuckerKeepsTheVerticesFartherThanTheTolerance()
        {
            // Base 0-4: point 3 lies 2.0 off, so it splits; on 0-3 point 2 lies 1.109 off and
            // splits again; on 0-2 point 1 lies only 0.05 off and is dropped.
            var points = Line(0, 0, 1, 0.05, 2, 0, 3, 2, 4, 0);

            var kept = DouglasPeucker.Generalisation(points, 0.5);
            Assert.Equal(new[] { 0, 2, 3, 4 }, kept.Select(p => points.IndexOf(p)).ToArray());

            // makeOdd puts back the first dropped vertex.
            var odd = DouglasPeucker.Generalisation(points, 0.5, makeOdd: true);
            Assert.Equal(5, odd.Count);
        }

        [Fact]
        public void ThreePointLineBecomesAParabolaThroughItsEnds()
        {
            var line = Line(0, 0, 1, 1, 2, 0);

            var result = Akima.ComputeAkima(new List<List<Point2d>> { line }).Single();

            Assert.True(result.Count > 3);
            Assert.True(result.First().Equals2d(new Point2d(0, 0), 1e-6));
            Assert.True(result.Last().Equals2d(new Point2d(2, 0), 1e-6));
            // The curve is symmetric about east = 1 and bulges up to the middle point.
            Assert.InRange(result.Max(p => p.North), 0.99, 1.0001);
        }
    }
}
