using System.Drawing;

namespace Renvaren.Drawing
{
	/// <summary>
	/// A gradient of up to four colours: from StartColor through MiddleColor1 (at
	/// MiddleColor1Offset percent of the length) and MiddleColor2 (at MiddleColor2Offset percent)
	/// to EndColor. Transparent middle colours are left out; with a transparent start or end
	/// colour nothing is drawn (CanDraw is false).
	/// </summary>
	public class GradientColor
	{
		private Color m_startColor;
		private Color m_middleColor1;
		private Color m_middleColor2;
		private Color m_endColor;
		private float m_middleColor1Offset;
		private float m_middleColor2Offset;
		private FillDirection m_fillDirection;

		/// <summary>An empty gradient: transparent, so CanDraw is false.</summary>
		public GradientColor()
			: this(Color.Transparent, Color.Transparent, FillDirection.Horizontal)
		{
		}

		public GradientColor(Color startColor, Color endColor, FillDirection fillDirection)
			: this(startColor, Color.Transparent, Color.Transparent, endColor, 50f, 50f, fillDirection)
		{
		}

		public GradientColor(Color startColor, Color middleColor1, Color middleColor2, Color endColor,
			float middleColor1Offset, float middleColor2Offset, FillDirection fillDirection)
		{
			m_startColor = startColor;
			m_middleColor1 = middleColor1;
			m_middleColor2 = middleColor2;
			m_endColor = endColor;
			m_middleColor1Offset = middleColor1Offset;
			m_middleColor2Offset = middleColor2Offset;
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
		/// True when the start and the end colour are set (neither transparent nor empty).
		/// </summary>
		public bool CanDraw()
		{
			return m_startColor != Color.Transparent && m_endColor != Color.Transparent &&
				!m_startColor.IsEmpty && !m_endColor.IsEmpty;
		}

		public void DrawGradient(Graphics gr, Rectangle rc)
		{
			if (CanDraw())
				GradientFill.Fill(gr, rc, m_startColor, m_middleColor1, m_middleColor2, m_endColor,
					m_middleColor1Offset, m_middleColor2Offset, m_fillDirection);
		}
	}
}
