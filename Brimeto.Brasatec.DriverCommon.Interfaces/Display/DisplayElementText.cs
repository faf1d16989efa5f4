/*
 * Holds a text string and its start point within a display area. Start is checked against the area
 * given to the constructor, and Text accepts 1 to 64 characters. The initial empty text is written
 * directly to the field, so it bypasses that length check.
 */
using System;
using Brimeto.Brasatec.Interfaces.Display;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Display
{
    /// <summary>
    /// Interface for accessing text objects on a display.
    /// </summary>
    public class DisplayElementText : IDisplayElementText
    {
        private Point _start;
        private string _text;
        private Rectangle _bounds;
        /// <summary/>
        public DisplayElementText(Rectangle bounds)
        {
            Bounds = bounds;
            // Set through the property so the origin is checked against the stored bounds.
            Start = new Point(0, 0);
            _text = string.Empty;
        }
        /// <inheritdoc/>
        public Rectangle Bounds
        {
            get { return _bounds; }
            private set { _bounds = value; }
        }
        /// <inheritdoc/>
        public DisplayElementType Type
        {
            get { return DisplayElementType.Text; }
        }
        /// <inheritdoc/>
        public Point Start
        {

            get { return this._start; }
            set
            {
                if (value.X < Bounds.X)
                {
                    throw new ArgumentOutOfRangeException("Start",
                        string.Format("X value must be greater than {0}.", Bounds.X));
                }
                // Here the upper limit includes Width itself: with bounds width 128, X = 128 is
                // accepted.
                if (value.X > Bounds.Width)
                {
                    throw new ArgumentOutOfRangeException("Start",
                        string.Format("X value must not be greater than {0}.", Bounds.Width));
                }
                if (value.Y < Bounds.Y)
                {
                    throw new ArgumentOutOfRangeException("Start",
                        string.Format("Y value must be greater than {0}.", Bounds.Y));
                }
                if (value.Y > Bounds.Height)
                {
                    throw new ArgumentOutOfRangeException("Start",
                        string.Format("Y value must not be greater than {0}.", Bounds.Height));
                }
                this._start = value;
            }
        }
        /// <inheritdoc/>
        public string Text
        {
            get { return _text; }
            set
            {
                // An empty string is rejected, so once Text has been assigned it always holds at
                // least one character.
                if (value.Length <= 0)
                {
                    throw new ArgumentException("Text", "This value should not be empty.");
                }
                // A 64-character string is accepted; a 65-character string throws.
                if (value.Length > 64)
                {
                    throw new ArgumentException("Text", "This value should not longer than 64 characters.");
                }
                _text = value;
            }
        }

    }
}
