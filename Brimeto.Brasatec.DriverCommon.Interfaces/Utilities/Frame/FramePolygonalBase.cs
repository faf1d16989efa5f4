namespace Brimeto.Brasatec.DriverCommon.Interfaces.Utilities.Frame
{
    using System;
    using System.Collections.Generic;
    using System.Linq;
    using Brimeto.Brasatec;
    using Brimeto.Brasatec.Interfaces.Utilities.Frame;
    using Brimeto.Brasatec.Interfaces.Utilities.Types;

    /// <summary>
    /// This class specifies a bounding frame for a polygonal object.
    /// </summary>
    public abstract class FramePolygonalBase : FrameBase, IFramePolygonal
    {
        /// <summary>
        /// Vertices of the polygon
        /// </summary>
        private HaVaAngles[] vertexArray;

        /// <summary>
        /// Initializes a new instance of the <see cref="FramePolygonalBase"/> class.
        /// </summary>
        /// <param name="verticalLimitMin">The minimum for the vertical limit</param>
        /// <param name="verticalLimitMax">The maximum for the vertical limit</param>
        protected FramePolygonalBase(double verticalLimitMin, double verticalLimitMax)
            : base(verticalLimitMin, verticalLimitMax)
        {
            // A polygon needs to have at least 3 edges.
            // We initialize the array with the minimal length.
            this.vertexArray = new HaVaAngles[3];
        }

        /// <inheritdoc/>
        public abstract FrameType FrameType { get; }

        /// <summary>
        /// Gets or sets the list of vertices to specify the polygonal object.
        /// </summary>
        /// <exception cref="ArgumentException">If the count of the list is less than 3.</exception>
        /// <exception cref="ArgumentOutOfRangeException">If the horizontal span is not included whithin [0,2*Pi[</exception>
        /// <exception cref="ArgumentNullException">If the list is null</exception>
        public ICollection<HaVaAngles> VertexList
        {
            // Returns a copy of the stored array, so changing the returned collection never alters
            // this frame.
            get
            {
                return (ICollection<HaVaAngles>)this.vertexArray.Clone();
            }

            set
            {
                if (value == null)
                {
                    throw new ArgumentNullException("VertexList");
                }

                // A polygon needs to have at least 3 edges.
                if (value.Count < 3)
                {
                    throw new ArgumentException(
                        "A polygon frame should consist of at least 3 vertices.");
                }

                // Null until the first vertex, so the first vertex is checked against itself.
                HaVaAngles? previous = null;

                foreach (HaVaAngles vertex in value)
                {
                    this.EnsureVertexIsValid(vertex);
                    // Each vertex is validated against the one before it in enumeration order, so
                    // the order of the list matters.
                    this.EnsureSuccessiveVerticesAreValid(vertex, (previous == null) ? vertex : (HaVaAngles)previous);
                    previous = vertex;
                }

                // The span test runs only after every vertex passed, so a rejected list leaves the
                // current vertices unchanged.
                double hzMax, hzmin, vzMax, vzMin;
                ComputeLimits(value, out hzmin, out vzMin, out hzMax, out vzMax);
                // Allows a span of exactly 2*Pi; anything wider is rejected. Example: vertices at
                // 0.1 and 6.5 give 6.4, more than 6.283, and throw.
                if (hzMax - hzmin - (2 * Math.PI) > double.Epsilon)
                {
                    throw new ArgumentOutOfRangeException("VertexList", string.Format("Horizontal span is bigger than 2Pi. Value:{0}", hzMax - hzmin));
                }

                // The list is copied into a new array, so later changes to the caller's collection
                // do not reach this frame.
                this.vertexArray = new HaVaAngles[value.Count];
                value.CopyTo(this.vertexArray, 0);
            }
        }

        /// <summary>
        /// Gets a bounding rectangular frame around this frame.
        /// </summary>
        /// <remarks>The bounding frame may be complementary to allow
        /// the frame to cross the start of azimuth angles by
        /// having HorizontalMax smaller than HorizontalMin. </remarks>
        public IFrameRectangular BoundingFrame
        {
            get
            {
                // The constructor and the setter both keep at least 3 vertices in the array.
                if (this.vertexArray.Length == 0)
                {
                    return null;
                }

                double hzmin, vertmin, hzmax, verMax;
                ComputeLimits(this.vertexArray, out hzmin, out vertmin, out hzmax, out verMax);

                // When the vertex steps add up to more than Pi, the box is widened to the full
                // horizon and its top is raised to the vertical limit.
                if (ComplementaryFrame(this.vertexArray))
                {
                    // The vertices go all around the horizon.
                    hzmin = 0;
                    hzmax = 2 * Math.PI;
                    verMax = this.VerticalLimitMax;
                }

                // Shifts a box lying wholly beyond 2*Pi back by one turn. Example: 7.0 to 7.5
                // becomes about 0.717 to 1.217.
                if (hzmin > 2 * Math.PI)
                {
                    hzmin -= 2 * Math.PI;
                    hzmax -= 2 * Math.PI;
                }

                // A span wider than Pi is taken as a region that crosses north, so the narrow side
                // between the extremes is used instead.
                bool hasOppositeSigns = ((hzmax - hzmin) > Math.PI);
                if (hasOppositeSigns)
                {
                    // Example: hzmin 0.2 and hzmax 6.0 give hzmin 6.0 and hzmax 0.2 + 2*Pi, about
                    // 6.483, so the box runs from 6.0 across north to 0.2.
                    if ((hzmax - (2 * Math.PI)) < 0)
                    {
                        double tmp = hzmax;
                        hzmax = hzmin + (2 * Math.PI);
                        hzmin = tmp;
                    }
                    else
                    {
                        // Here hzmax is at least 2*Pi. Example: hzmin 3.0 and hzmax 6.5 give hzmin
                        // about 0.217 and hzmax 3.0.
                        double tmp = hzmin;
                        hzmin = hzmax - (2 * Math.PI);
                        hzmax = tmp;
                    }
                }

                // A north-crossing box is returned as the complementary type so that callers can
                // tell it apart by FrameType.
                var bounds = hasOppositeSigns
                                    ? new FrameRectangularComplementary(this.VerticalLimitMin, this.VerticalLimitMax)
                                    : new FrameRectangular(this.VerticalLimitMin, this.VerticalLimitMax);
                bounds.SetOppositeCorners(new HaVaAngles(hzmin, vertmin), new HaVaAngles(hzmax, verMax));

                return bounds;
            }
        }

        /// <inheritdoc/>
        public double HorizontalSpan
        {
            get
            {
                // Builds a new bounding frame on each call.
                return this.BoundingFrame.HorizontalSpan;
            }
        }

        /// <inheritdoc/>
        public double VerticalSpan
        {
            get
            {
                return this.BoundingFrame.VerticalSpan;
            }
        }

        /// <inheritdoc/>
        public override bool Equals(IFrame other)
        {
            if (!base.Equals(other))
            {
                return false;
            }

            if (this.FrameType != other.FrameType)
            {
                return false;
            }

            var frame = other as FramePolygonalBase;
            if (frame == null)
            {
                return false;
            }

            // VertexList returns a fresh copy on every read; the count is compared first so the
            // paired walk below covers every vertex.
            if (frame.VertexList.Count != this.vertexArray.Length)
            {
                return false;
            }

            var i1 = this.vertexArray.GetEnumerator();
            var i2 = frame.VertexList.GetEnumerator();
            while (i1.MoveNext() && i2.MoveNext())
            {
                // Vertices are compared in order, so the same points in a different order or with
                // a different starting vertex are not equal.
                if (!i1.Current.Equals(i2.Current))
                {
                    return false;
                }
            }

            return true;
        }

        /// <summary>
        /// Computes a lower (vertical and horizontal) angle with the guarantee
        /// that all vertices are above that angle; the same applies to the upper (vertical and horizontal) angle
        /// </summary>
        /// <param name="vertexList">The list of vertices of the polygon.</param>
        /// <param name="haMin">[out] The computed minimum horizontal angle.</param>
        /// <param name="vaMin">[out] The computed minimum vertical angle.</param>
        /// <param name="haMax">[out] The computed maximum horizontal angle.</param>
        /// <param name="vaMax">[out] The computed maximum vertical angle.</param>
        public static void ComputeLimits(IEnumerable<HaVaAngles> vertexList, out double haMin, out double vaMin, out double haMax, out double vaMax)
        {
            // Starts haMin at 4*Pi and vaMin at Pi so the first vertex replaces them. With no
            // vertices the outputs stay at these start values, giving min greater than max.
            haMin = 4 * Math.PI;
            vaMin = Math.PI;

            haMax = 0;
            vaMax = 0;

            foreach (HaVaAngles vertex in vertexList)
            {
                if (vertex.HorizontalAngle < haMin)
                {
                    haMin = vertex.HorizontalAngle;
                }

                if (vertex.VerticalAngle < vaMin)
                {
                    vaMin = vertex.VerticalAngle;
                }

                if (vertex.HorizontalAngle > haMax)
                {
                    haMax = vertex.HorizontalAngle;
                }

                if (vertex.VerticalAngle > vaMax)
                {
                    vaMax = vertex.VerticalAngle;
                }
            }
        }

        /// <summary>
        /// Computes if the vertex list makes a complementary frame, that is
        /// if the cumulated horizontal steps between successive vertices exceed Pi.
        /// </summary>
        /// <param name="vertexList">The list of vertices.</param>
        /// <returns>[true] if the vertices make a loop around the horizon.</returns>
        private static bool ComplementaryFrame(IEnumerable<HaVaAngles> vertexList)
        {
            double cumulatedHorizontal = 0;
            double horizontalAngle = 0;
            bool firstVertex = true;

            foreach (HaVaAngles vertex in vertexList)
            {
                if (!firstVertex)
                {
                    // Adds the signed step from the previous vertex. The closing step from the
                    // last vertex back to the first is not included.
                    cumulatedHorizontal += vertex.HorizontalAngle - horizontalAngle;
                }
                else
                {
                    firstVertex = false;
                }

                horizontalAngle = vertex.HorizontalAngle;
            }

            // Example: vertices at 0.5, 2.5, 4.5 step by a total of 4.0, which is more than Pi, so
            // the frame counts as wrapping the horizon.
            return Math.Abs(cumulatedHorizontal) > Math.PI;
        }
    }
}
