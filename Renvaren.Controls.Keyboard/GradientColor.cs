namespace Renvaren.Controls.Keyboard
{
	using System;
	using System.Drawing;
	using System.ComponentModel;
	using System.Drawing.Design;

	/// <summary>
	/// Two colours and a direction that fill a key's background. A default instance has empty
	/// colours and does not draw (CanDraw is false).
	/// </summary>
	[TypeConverter(typeof(Renvaren.Controls.Keyboard.Design.GradientColorTypeConverter))]
	[Editor(typeof(Design.GradientColorTypeEditor), typeof(UITypeEditor))]
	public class GradientColor
	{
		private Color m_startColor;
		private Color m_endColor;
		private FillDirection m_fillDirection;

		public GradientColor()
		{
			m_startColor = m_endColor = Color.Empty;
			m_fillDirection = FillDirection.Vertical;
		}

		public GradientColor(Color startColor, Color endColor, FillDirection fillDirection)
		{
			m_startColor = startColor;
			m_endColor = endColor;
			m_fillDirection = fillDirection;
		}

		public Color StartColor
		{
			get { return m_startColor; }
			set { m_startColor = value; }
		}

		public Color EndColor
		{
			get { return m_endColor; }
			set { m_endColor = value; }
		}

		public FillDirection FillDirection
		{
			get { return m_fillDirection; }
			set { m_fillDirection = value; }
		}

		/// <summary>
		/// True when both colours are set.
		/// </summary>
		public bool CanDraw()
		{
			return !m_startColor.IsEmpty && !m_endColor.IsEmpty;
		}

		public void DrawGradient(Graphics gr, Rectangle rc)
		{
			GradientFill.Fill(gr, rc, this);
		}

		public override string ToString()
		{
			return string.Format("{0}, {1}, {2}", m_startColor.Name, m_endColor.Name, m_fillDirection);
		}
	}

	/// <summary>
	/// Gradient fills with the keyboard's colour and direction types, drawn by Renvaren.Drawing.
	/// </summary>
	public static class GradientFill
	{
		public static void Fill(Graphics gr, Rectangle rc, GradientColor color)
		{
			if (color == null || !color.CanDraw())
				return;
			Renvaren.Drawing.GradientFill.Fill(gr, rc, color.StartColor, color.EndColor, (Renvaren.Drawing.FillDirection)color.FillDirection);
		}

		public static void DrawVistaGradient(Graphics gr, Color color, Rectangle rc, FillDirection fillDirection)
		{
			Renvaren.Drawing.GradientFill.DrawVistaGradient(gr, color, rc, (Renvaren.Drawing.FillDirection)fillDirection);
		}
	}
}
