using System;
using System.ComponentModel;

namespace Renvaren.Controls.ProgressBar
{
	/// <summary>
	/// Space between the control's border and its bar, per side, in pixels.
	/// </summary>
	[TypeConverter(typeof(Renvaren.Controls.ProgressBar.Design.MarginPaddingConverter))]
	public struct MarginPadding
	{
		private int _left;
		private int _top;
		private int _right;
		private int _bottom;

		/// <summary>
		/// No space on any side.
		/// </summary>
		public static readonly MarginPadding Default = new MarginPadding(0, 0, 0, 0);

		public MarginPadding(int left, int top, int right, int bottom)
		{
			_left = left;
			_top = top;
			_right = right;
			_bottom = bottom;
		}

		public int Left { get { return _left; } set { _left = value; } }
		public int Top { get { return _top; } set { _top = value; } }
		public int Right { get { return _right; } set { _right = value; } }
		public int Bottom { get { return _bottom; } set { _bottom = value; } }

		public static bool operator ==(MarginPadding a, MarginPadding b)
		{
			return a._left == b._left && a._top == b._top && a._right == b._right && a._bottom == b._bottom;
		}

		public static bool operator !=(MarginPadding a, MarginPadding b)
		{
			return !(a == b);
		}

		public override bool Equals(object obj)
		{
			return obj is MarginPadding && this == (MarginPadding)obj;
		}

		public override int GetHashCode()
		{
			return _left ^ (_top << 8) ^ (_right << 16) ^ (_bottom << 24);
		}

		public override string ToString()
		{
			return string.Format("{0}, {1}, {2}, {3}", _left, _top, _right, _bottom);
		}
	}
}
