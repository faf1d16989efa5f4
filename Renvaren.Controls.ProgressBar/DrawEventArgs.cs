using System;
using System.Drawing;

namespace Renvaren.Controls.ProgressBar
{
	/// <summary>
	/// Provides data for drawing the inner part of ProgressBar.
	/// </summary>
	public class DrawEventArgs : EventArgs
	{
		/// <summary>
		/// The Graphics to draw the inner part of ProgressBar.
		/// </summary>
		internal Graphics _graphics;

		/// <summary>
		/// Absolute object position.
		/// </summary>
		internal Rectangle _bounds;

		/// <summary>
		/// Construct a new instance of the DrawEventArgs object.
		/// </summary>
		/// <param name="graphics">The Graphics to use for drawing.</param>
		/// <param name="bounds">The absolute position of the object.</param>
		public DrawEventArgs(
			Graphics graphics,
			Rectangle bounds)
		{
			// The graphics and bounds are stored as given and are never checked for null or empty.
			this._graphics = graphics;
			this._bounds = bounds;
		}

		/// <summary>
		/// Gets the graphics to draw inner part of ProgressBar with.
		/// </summary>
		public Graphics Graphics
		{
			get { return _graphics; }
		}

		/// <summary>
		/// Gets the absolute position of the object.
		/// </summary>
		public Rectangle Bounds
		{
			// Bounds is a value type, so callers receive a copy and cannot change the stored area
			// through it.
			get { return _bounds; }
		}
	}
}
