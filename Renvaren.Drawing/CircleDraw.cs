using System;
using System.Drawing;

namespace Renvaren.Drawing
{
	/// <summary>
	/// Circles with smoothed edges that need no alpha blending on the target: each edge pixel is
	/// mixed with the given background colour by how much of it the circle covers.
	/// </summary>
	public static class CircleDraw
	{
		/// <summary>
		/// Fills a disc of the radius around the centre.
		/// </summary>
		public static void FillAliasedCircle(Graphics gr, Point center, int radius, Color color, Color background, Rectangle clip)
		{
			Draw(gr, center, radius, radius + 1, color, background, clip);
		}

		/// <summary>
		/// Draws a ring of the given width whose outer edge lies on the radius.
		/// </summary>
		public static void DrawAliasedCircle(Graphics gr, Point center, int radius, int width, Color color, Color background, Rectangle clip)
		{
			Draw(gr, center, radius, Math.Max(width, 1), color, background, clip);
		}

		private static void Draw(Graphics gr, Point center, int radius, int width, Color color, Color background, Rectangle clip)
		{
			if (radius <= 0)
				return;
			float outer = radius;
			float inner = radius - width;
			int size = 2 * radius + 3;
			using (Bitmap bm = new Bitmap(size, size, System.Drawing.Imaging.PixelFormat.Format32bppArgb))
			{
				for (int y = 0; y < size; y++)
				{
					for (int x = 0; x < size; x++)
					{
						float dx = x - radius - 1;
						float dy = y - radius - 1;
						float d = (float)Math.Sqrt(dx * dx + dy * dy);
						// Coverage: 1 inside the ring, falling to 0 over half a pixel on each edge.
						float cover = Math.Min(outer + 0.5f - d, d - inner + 0.5f);
						if (cover <= 0f)
							continue;
						if (cover > 1f)
							cover = 1f;
						bm.SetPixel(x, y, Color.FromArgb(255,
							(int)(color.R * cover + background.R * (1 - cover)),
							(int)(color.G * cover + background.G * (1 - cover)),
							(int)(color.B * cover + background.B * (1 - cover))));
					}
				}
				Region oldClip = null;
				if (!clip.IsEmpty)
				{
					oldClip = gr.Clip;
					gr.SetClip(clip, System.Drawing.Drawing2D.CombineMode.Intersect);
				}
				gr.DrawImage(bm, center.X - radius - 1, center.Y - radius - 1, size, size);
				if (oldClip != null)
				{
					gr.Clip = oldClip;
					oldClip.Dispose();
				}
			}
		}
	}
}
