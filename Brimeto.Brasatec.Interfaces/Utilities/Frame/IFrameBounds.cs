namespace Brimeto.Brasatec.Interfaces.Utilities.Frame
{
    /// <summary>
    /// A frame that knows the rectangle bounding it and that rectangle's spans (radians).
    /// </summary>
    public interface IFrameBounds
    {
        IFrameRectangular BoundingFrame { get; }

        double HorizontalSpan { get; }

        double VerticalSpan { get; }
    }
}
