using System;
using Brimeto.Brasatec;
using Brimeto.Brasatec.DriverCommon.Interfaces.Utilities.Frame;
using Xunit;

namespace CsTests.DriverCommon
{
    public class FrameRectangularTests
    {
        private static double Deg(double degrees)
        {
            return degrees * Math.PI / 180;
        }

        [Fact]
        public void HorizontalSpanOfAFrameAcrossTheZeroDirectionIsTheShortWayRound()
        {
            var frame = new FrameRectangular(0, Math.PI);

            // From 350 degrees to 10 degrees: 20 degrees wide, 60 to 100 degrees high.
            frame.SetOppositeCorners(new HaVaAngles(Deg(350), Deg(60)), new HaVaAngles(Deg(10), Deg(100)));

            Assert.Equal(Deg(20), frame.HorizontalSpan, 9);
            Assert.Equal(Deg(40), frame.VerticalSpan, 9);
        }

        [Fact]
        public void ANewFrameCoversTheFullCircle()
        {
            var frame = new FrameRectangular(Deg(10), Deg(120));

            Assert.Equal(2 * Math.PI, frame.HorizontalSpan, 9);
        }

        [Fact]
        public void AFullFrameSpansFromItsLowerToItsUpperLimit()
        {
            Assert.Equal(Deg(80), new FrameFull(Deg(40), Deg(120)).VerticalSpan, 9);
        }

        [Fact]
        public void RingsWithOtherStartAndStopAnglesDiffer()
        {
            var ring = new FrameRing(0, Math.PI) { StartVerticalAngle = Deg(60), StopVerticalAngle = Deg(100) };
            var other = new FrameRing(0, Math.PI) { StartVerticalAngle = Deg(70), StopVerticalAngle = Deg(110) };

            Assert.False(ring.Equals(other));
        }

        [Fact]
        public void AFrameBuiltFromAPolygonIsThePolygonsBoundingRectangle()
        {
            // A narrow wedge from 10 to 30 degrees, 60 to 100 degrees high.
            var wedge = new FramePolygonal(0, Math.PI);
            wedge.VertexList = new[] { new HaVaAngles(Deg(10), Deg(60)), new HaVaAngles(Deg(30), Deg(60)), new HaVaAngles(Deg(20), Deg(100)) };

            var frame = new FrameRectangular(wedge);

            Assert.Equal(Deg(10), frame.UpperLeftCorner.HorizontalAngle, 9);
            Assert.Equal(Deg(30), frame.LowerRightCorner.HorizontalAngle, 9);
            Assert.Equal(Deg(20), frame.HorizontalSpan, 9);
            Assert.Equal(Deg(40), frame.VerticalSpan, 9);

            // A polygon across north (0.2 to 6.0 radians, the short way round) gives the same box
            // in the complementary frame.
            var acrossNorth = new FramePolygonal(0, Math.PI);
            acrossNorth.VertexList = new[] { new HaVaAngles(0.2, Deg(60)), new HaVaAngles(6.0, Deg(60)), new HaVaAngles(0.3, Deg(100)) };

            var complementary = new FrameRectangularComplementary(acrossNorth);

            Assert.Equal(6.0, complementary.UpperLeftCorner.HorizontalAngle, 9);
            Assert.Equal(0.2 + 2 * Math.PI - 6.0, complementary.HorizontalSpan, 9);
            Assert.Equal(Deg(40), complementary.VerticalSpan, 9);
        }
    }
}
