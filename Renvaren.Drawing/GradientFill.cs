using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Drawing2D;

namespace Renvaren.Drawing
{
	/// <summary>
	/// Direction in which a gradient runs from its start colour to its end colour.
	/// </summary>
	public enum FillDirection
	{
		Horizontal = 0,
		Vertical = 1,
		BackwardDiagonal = 2,
		// The names GEO mobile's code uses for the same directions.
		Horizontally = Horizontal,
		LeftToRight = Horizontal,
		LtoR = Horizontal,
		ToRight = Horizontal,
		Vertically = Vertical,
		TopToBottom = Vertical
	}

	/// <summary>
	/// Fills rectangles with two-colour gradients and with the "Vista" look (a light glossy upper
	/// half over the base colour). The controls' own GradientFill classes draw through these.
	/// </summary>
	public static class GradientFill
	{
		public static void Fill(Graphics gr, Rectangle rc, Color startColor, Color endColor, FillDirection direction)
		{
			if (rc.Width <= 0 || rc.Height <= 0)
				return;
			LinearGradientMode mode = direction == FillDirection.Horizontal ? LinearGradientMode.Horizontal :
				direction == FillDirection.Vertical ? LinearGradientMode.Vertical : LinearGradientMode.BackwardDiagonal;
			// The brush is one pixel larger than the rectangle, so the first row or column does
			// not take the wrapped-around end colour.
			Rectangle brushRect = new Rectangle(rc.X - 1, rc.Y - 1, rc.Width + 2, rc.Height + 2);
			using (LinearGradientBrush brush = new LinearGradientBrush(brushRect, startColor, endColor, mode))
				gr.FillRectangle(brush, rc);
		}

		/// <summary>
		/// A gradient through up to four colours: from start through middle1 (at offset1 percent
		/// of the length) and middle2 (at offset2 percent) to end. A transparent or empty middle
		/// colour is left out; each pair of neighbouring colours fills its share of the length.
		/// A diagonal gradient runs from start to end only.
		/// </summary>
		public static void Fill(Graphics gr, Rectangle rc, Color startColor, Color middleColor1, Color middleColor2, Color endColor,
			float offset1, float offset2, FillDirection direction)
		{
			if (rc.Width <= 0 || rc.Height <= 0)
				return;
			if (direction != FillDirection.Horizontal && direction != FillDirection.Vertical)
			{
				Fill(gr, rc, startColor, endColor, direction);
				return;
			}
			List<Color> colors = new List<Color>();
			List<float> stops = new List<float>();
			colors.Add(startColor);
			stops.Add(0f);
			if (middleColor1 != Color.Transparent && !middleColor1.IsEmpty)
			{
				colors.Add(middleColor1);
				stops.Add(offset1);
			}
			if (middleColor2 != Color.Transparent && !middleColor2.IsEmpty)
			{
				colors.Add(middleColor2);
				stops.Add(Math.Max(offset2, stops[stops.Count - 1]));
			}
			colors.Add(endColor);
			stops.Add(100f);

			bool horizontal = direction == FillDirection.Horizontal;
			int length = horizontal ? rc.Width : rc.Height;
			for (int i = 0; i + 1 < colors.Count; i++)
			{
				int from = (int)(length * stops[i] / 100f);
				int to = (int)(length * stops[i + 1] / 100f);
				if (to <= from)
					continue;
				Rectangle part = horizontal ?
					new Rectangle(rc.X + from, rc.Y, to - from, rc.Height) :
					new Rectangle(rc.X, rc.Y + from, rc.Width, to - from);
				Fill(gr, part, colors[i], colors[i + 1], direction);
			}
		}

		/// <summary>
		/// Mixes the colour with white; amount 0 keeps it, 1 gives white.
		/// </summary>
		internal static Color Lighten(Color c, float amount)
		{
			return Color.FromArgb(c.A, c.R + (int)((255 - c.R) * amount), c.G + (int)((255 - c.G) * amount), c.B + (int)((255 - c.B) * amount));
		}

		internal static Color Darken(Color c, float amount)
		{
			return Color.FromArgb(c.A, (int)(c.R * (1 - amount)), (int)(c.G * (1 - amount)), (int)(c.B * (1 - amount)));
		}

		/// <summary>
		/// The first half (top, or left when horizontal) runs from a light tint to a lesser tint
		/// of the colour, the second half from the colour itself to a slightly darker shade.
		/// </summary>
		public static void DrawVistaGradient(Graphics gr, Color color, Rectangle rc, FillDirection direction)
		{
			if (rc.Width <= 0 || rc.Height <= 0)
				return;
			Rectangle first, second;
			if (direction == FillDirection.Horizontal)
			{
				int half = rc.Width / 2;
				first = new Rectangle(rc.X, rc.Y, half, rc.Height);
				second = new Rectangle(rc.X + half, rc.Y, rc.Width - half, rc.Height);
			}
			else
			{
				int half = rc.Height / 2;
				first = new Rectangle(rc.X, rc.Y, rc.Width, half);
				second = new Rectangle(rc.X, rc.Y + half, rc.Width, rc.Height - half);
				direction = FillDirection.Vertical;
			}
			Fill(gr, first, Lighten(color, 0.6f), Lighten(color, 0.3f), direction);
			Fill(gr, second, color, Darken(color, 0.1f), direction);
		}
	}
}
