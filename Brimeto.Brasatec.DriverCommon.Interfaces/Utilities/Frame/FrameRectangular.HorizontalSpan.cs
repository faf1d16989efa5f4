namespace Brimeto.Brasatec.DriverCommon.Interfaces.Utilities.Frame
{
    public partial class FrameRectangular
    {
        /// <inheritdoc />
        public double HorizontalSpan
        {
            get
            {
                // Measured from the upper-left to the lower-right corner, so a frame that crosses
                // the zero direction (350 to 10 degrees) spans 20 degrees and not 340.
                return KeepPositive(this.LowerRightCorner.HorizontalAngle - this.UpperLeftCorner.HorizontalAngle);
            }
        }
    }
}
