using System;
using System.ComponentModel;
using System.Drawing;

namespace Renvaren.Controls.ProgressBar
{
	/// <summary>
	/// Direction in which a gradient runs from its start colour to its end colour.
	/// </summary>
	public enum FillDirection
	{
		Horizontal = 0,
		Vertical = 1,
		// The names GEO mobile's designer code uses for the same two directions.
		LeftRight = Horizontal,
		BottomTop = Vertical
	}

	/// <summary>
	/// A gradient of up to four colours: from StartColor through MiddleColor1 (at
	/// MiddleColor1Offset percent of the length) and MiddleColor2 (at MiddleColor2Offset percent)
	/// to EndColor. A transparent middle colour is left out; with transparent start and end
	/// colours nothing is drawn (CanDraw is false).
	/// </summary>
	[TypeConverter(typeof(Renvaren.Controls.ProgressBar.Design.GradientColorTypeConverter))]
	public class GradientColor
	{
		private Color _startColor;
		private Color _middleColor1;
		private Color _middleColor2;
		private Color _endColor;
		private int _middleColor1Offset;
		private int _middleColor2Offset;
		private FillDirection _fillDirection;

		public GradientColor(FillDirection fillDirection)
			: this(Color.Transparent, Color.Transparent, Color.Transparent, Color.Transparent, 50, 50, fillDirection)
		{
		}

		public GradientColor(Color startColor, Color middleColor1, Color middleColor2, Color endColor,
			int middleColor1Offset, int middleColor2Offset, FillDirection fillDirection)
		{
			_startColor = startColor;
			_middleColor1 = middleColor1;
			_middleColor2 = middleColor2;
			_endColor = endColor;
			_middleColor1Offset = middleColor1Offset;
			_middleColor2Offset = middleColor2Offset;
			_fillDirection = fillDirection;
		}

		/// <summary>
		/// Occurs when any of the gradient's properties changes.
		/// </summary>
		public event EventHandler PropertyChanged;

		protected virtual void OnPropertyChanged(EventArgs e)
		{
			if (PropertyChanged != null)
				PropertyChanged(this, e);
		}

		public Color StartColor
		{
			get { return _startColor; }
			set { _startColor = value; OnPropertyChanged(EventArgs.Empty); }
		}

		public Color MiddleColor1
		{
			get { return _middleColor1; }
			set { _middleColor1 = value; OnPropertyChanged(EventArgs.Empty); }
		}

		public Color MiddleColor2
		{
			get { return _middleColor2; }
			set { _middleColor2 = value; OnPropertyChanged(EventArgs.Empty); }
		}

		public Color EndColor
		{
			get { return _endColor; }
			set { _endColor = value; OnPropertyChanged(EventArgs.Empty); }
		}

		public int MiddleColor1Offset
		{
			get { return _middleColor1Offset; }
			set
			{
				if (value < 0 || value > 100)
					throw new ArgumentOutOfRangeException("MiddleColor1Offset", "Value of '" + value.ToString() + "' is not valid for 'MiddleColor1Offset'. 'MiddleColor1Offset' must be between 0 and 100.");
				_middleColor1Offset = value;
				OnPropertyChanged(EventArgs.Empty);
			}
		}

		public int MiddleColor2Offset
		{
			get { return _middleColor2Offset; }
			set
			{
				if (value < 0 || value > 100)
					throw new ArgumentOutOfRangeException("MiddleColor2Offset", "Value of '" + value.ToString() + "' is not valid for 'MiddleColor2Offset'. 'MiddleColor2Offset' must be between 0 and 100.");
				_middleColor2Offset = value;
				OnPropertyChanged(EventArgs.Empty);
			}
		}

		public FillDirection FillDirection
		{
			get { return _fillDirection; }
			set { _fillDirection = value; OnPropertyChanged(EventArgs.Empty); }
		}

		/// <summary>
		/// True when the start and the end colour are set (neither is transparent).
		/// </summary>
		public bool CanDraw()
		{
			return _startColor != Color.Transparent && _endColor != Color.Transparent &&
				!_startColor.IsEmpty && !_endColor.IsEmpty;
		}

		/// <summary>
		/// Fills the rectangle with the colours in turn, each pair of neighbours over its share of
		/// the length.
		/// </summary>
		public void DrawGradient(Graphics gr, Rectangle rc)
		{
			if (!CanDraw())
				return;
			Renvaren.Drawing.GradientFill.Fill(gr, rc, _startColor, _middleColor1, _middleColor2, _endColor,
				_middleColor1Offset, _middleColor2Offset, (Renvaren.Drawing.FillDirection)_fillDirection);
		}

		public override string ToString()
		{
			return string.Format("{0}, {1}, {2}, {3}, {4}, {5}, {6}", _startColor.Name, _middleColor1.Name, _middleColor2.Name,
				_endColor.Name, _middleColor1Offset, _middleColor2Offset, _fillDirection);
		}
	}
}
