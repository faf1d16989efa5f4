namespace Brimeto.Brasatec.DriverCommon.Interfaces.Utilities.Frame
{
    using Brimeto.Brasatec.Interfaces.Utilities.Frame;
    using Brimeto.Brasatec.Interfaces.Utilities.Types;

    /// <summary>
    /// A class specifying a complementary rectangular frame.
    /// </summary>
    public class FrameRectangularComplementary : FrameRectangular
    {
        /// <summary>
        /// Initializes a new instance of the <see cref="FrameRectangularComplementary" /> class.
        /// </summary>
        /// <param name="verticalLimitMin">The minimum for the vertical limit</param>
        /// <param name="verticalLimitMax">The maximum for the vertical limit</param>
        public FrameRectangularComplementary(double verticalLimitMin, double verticalLimitMax)
            : base(verticalLimitMin, verticalLimitMax)
        {
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="FrameRectangularComplementary" /> class from a polygonal
        /// frame.
        /// </summary>
        /// <param name="boundedPolygon">The polygonal frame.</param>
        public FrameRectangularComplementary(IFramePolygonal boundedPolygon)
            : this(boundedPolygon.VerticalLimitMin, boundedPolygon.VerticalLimitMax)
        {
            var bounds = boundedPolygon.BoundingFrame;
            this.SetOppositeCorners(bounds.UpperLeftCorner, bounds.LowerRightCorner);
        }

        /// <inheritdoc />
        public override FrameType FrameType
        {
            get
            {
                // This value is what tells a north-crossing frame apart, since the corner storage
                // is shared with the base class.
                return FrameType.RectangularComplementary;
            }
        }
    }
}
