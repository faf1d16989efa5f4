namespace Renvaren.Controls.SmartGrid
{
	using System.Drawing;

	/// <summary>
	/// Direction in which a gradient runs from its start colour to its end colour.
	/// </summary>
	public enum FillDirection
	{
		Horizontal = 0,
		Vertical = 1
	}

	/// <summary>
	/// Gradient fills with the grid's colour and direction types, drawn by Renvaren.Drawing.
	/// </summary>
	internal static class GradientFill
	{
		public static void Fill(Graphics gr, Rectangle rc, GradientColor color)
		{
			Renvaren.Drawing.GradientFill.Fill(gr, rc, color.StartColor, color.EndColor, (Renvaren.Drawing.FillDirection)color.FillDirection);
		}

		public static void DrawVistaGradient(Graphics gr, Color color, Rectangle rc, FillDirection fillDirection)
		{
			Renvaren.Drawing.GradientFill.DrawVistaGradient(gr, color, rc, (Renvaren.Drawing.FillDirection)fillDirection);
		}
	}
}
