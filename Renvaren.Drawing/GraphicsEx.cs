using System;
using System.Drawing;
using System.Drawing.Drawing2D;

namespace Renvaren.Drawing
{
	/// <summary>
	/// Text and shape drawing that Graphics lacks: aligned, wrapped and cut text, rounded
	/// rectangles, gradients, and the screen's resolution.
	/// </summary>
	public static class GraphicsEx
	{
		private static Size s_currentDpi = Size.Empty;

		/// <summary>
		/// The screen's resolution in dots per inch (96 on a QVGA screen, 192 on a VGA one).
		/// </summary>
		public static Size CurrentDpi
		{
			get
			{
				if (s_currentDpi.IsEmpty)
				{
					using (Graphics gr = Graphics.FromHwnd(IntPtr.Zero))
						s_currentDpi = new Size((int)gr.DpiX, (int)gr.DpiY);
				}
				return s_currentDpi;
			}
		}

		private static StringFormat CreateFormat(Alignment align, DrawStringOptions options)
		{
			StringFormat sf = new StringFormat();
			int a = (int)(align == Alignment.Default ? Alignment.TopLeft : align);
			StringAlignment[] parts = { StringAlignment.Near, StringAlignment.Center, StringAlignment.Far };
			sf.Alignment = parts[a % 3];
			sf.LineAlignment = parts[a / 3];
			if ((options & DrawStringOptions.BreakJustify) == 0 || (options & DrawStringOptions.Clip) != 0)
				sf.FormatFlags |= StringFormatFlags.NoWrap;
			if ((options & DrawStringOptions.BreakRtl) != 0)
				sf.FormatFlags |= StringFormatFlags.DirectionRightToLeft;
			return sf;
		}

		/// <summary>
		/// Size of the text broken into lines no wider than width.
		/// </summary>
		public static Size MeasureString(Graphics gr, string text, Font font, int width, bool rightToLeft)
		{
			using (StringFormat sf = new StringFormat())
			{
				if (rightToLeft)
					sf.FormatFlags |= StringFormatFlags.DirectionRightToLeft;
				SizeF size = gr.MeasureString(text ?? string.Empty, font, Math.Max(width, 1), sf);
				return new Size((int)Math.Ceiling(size.Width), (int)Math.Ceiling(size.Height));
			}
		}

		/// <summary>
		/// Draws the text aligned in the rectangle; returns false when it does not fit.
		/// </summary>
		public static bool DrawAlignedString(Graphics gr, string text, Font font, Brush brush, Rectangle layoutRectangle, Alignment align, DrawStringOptions options)
		{
			Rectangle hiddenArea;
			return DrawAlignedString(gr, text, font, brush, layoutRectangle, align, options, out hiddenArea);
		}

		/// <summary>
		/// Draws the text aligned in the rectangle and returns whether it fits. Text that does not
		/// fit ends in an ellipsis, and hiddenArea is the ellipsis' place; with DrawHiddenText or
		/// Clip it is cut at the edge instead, and hiddenArea is the whole rectangle.
		/// </summary>
		public static bool DrawAlignedString(Graphics gr, string text, Font font, Brush brush, Rectangle layoutRectangle, Alignment align, DrawStringOptions options, out Rectangle hiddenArea)
		{
			hiddenArea = Rectangle.Empty;
			if (string.IsNullOrEmpty(text) || layoutRectangle.Width <= 0 || layoutRectangle.Height <= 0)
				return string.IsNullOrEmpty(text);
			using (StringFormat sf = CreateFormat(align, options))
			{
				bool wrap = (sf.FormatFlags & StringFormatFlags.NoWrap) == 0;
				SizeF needed = gr.MeasureString(text, font, wrap ? layoutRectangle.Width : int.MaxValue / 2, sf);
				bool fits = Math.Ceiling(needed.Width) <= layoutRectangle.Width + 1 && Math.Ceiling(needed.Height) <= layoutRectangle.Height + 1;
				if (!fits)
				{
					// The beginning of a text that is too tall stays visible.
					if (needed.Height > layoutRectangle.Height)
						sf.LineAlignment = StringAlignment.Near;
					if ((options & (DrawStringOptions.DrawHiddenText | DrawStringOptions.Clip)) != 0)
					{
						hiddenArea = layoutRectangle;
					}
					else
					{
						sf.Trimming = StringTrimming.EllipsisCharacter;
						int lineHeight = Math.Max(1, (int)Math.Ceiling(font.GetHeight(gr)));
						// Where a whole line fits, only whole lines are shown, so the ellipsis ends
						// the last visible one.
						if (layoutRectangle.Height >= lineHeight)
							sf.FormatFlags |= StringFormatFlags.LineLimit;
						int lines = Math.Max(1, layoutRectangle.Height / lineHeight);
						int ellipsisWidth = (int)Math.Ceiling(gr.MeasureString("\u2026", font).Width);
						bool rtl = (options & DrawStringOptions.BreakRtl) != 0;
						hiddenArea = new Rectangle(rtl ? layoutRectangle.X : layoutRectangle.Right - ellipsisWidth,
							layoutRectangle.Y + (lines - 1) * lineHeight, ellipsisWidth, Math.Min(lineHeight, layoutRectangle.Height));
					}
				}
				gr.DrawString(text, font, brush, layoutRectangle, sf);
				return fits;
			}
		}

		/// <summary>
		/// Path of a rectangle whose chosen corners are arcs of the given radius.
		/// </summary>
		private static GraphicsPath RoundedRectanglePath(Rectangle r, int radius, RoundedCornerStyles corners)
		{
			GraphicsPath path = new GraphicsPath();
			int d = Math.Min(2 * Math.Max(radius, 0), Math.Min(r.Width, r.Height));
			if (d <= 0)
			{
				path.AddRectangle(r);
				return path;
			}
			if ((corners & RoundedCornerStyles.TopLeft) != 0)
				path.AddArc(r.X, r.Y, d, d, 180, 90);
			else
				path.AddLine(r.X, r.Y, r.X, r.Y);
			if ((corners & RoundedCornerStyles.TopRight) != 0)
				path.AddArc(r.Right - d, r.Y, d, d, 270, 90);
			else
				path.AddLine(r.Right, r.Y, r.Right, r.Y);
			if ((corners & RoundedCornerStyles.BottomRight) != 0)
				path.AddArc(r.Right - d, r.Bottom - d, d, d, 0, 90);
			else
				path.AddLine(r.Right, r.Bottom, r.Right, r.Bottom);
			if ((corners & RoundedCornerStyles.BottomLeft) != 0)
				path.AddArc(r.X, r.Bottom - d, d, d, 90, 90);
			else
				path.AddLine(r.X, r.Bottom, r.X, r.Bottom);
			path.CloseFigure();
			return path;
		}

		/// <summary>
		/// Fills the rectangle with the gradient; nothing when it cannot draw.
		/// </summary>
		public static void DrawGradient(Graphics gr, GradientColor color, Rectangle rect)
		{
			color.DrawGradient(gr, rect);
		}

		public static void FillRoundedRectangle(Graphics gr, Brush brush, Rectangle rect, int radius, RoundedCornerStyles corners)
		{
			using (GraphicsPath path = RoundedRectanglePath(rect, radius, corners))
				gr.FillPath(brush, path);
		}
	}
}
