namespace Renvaren.Drawing
{
	/// <summary>
	/// Placement of a text or an image inside a rectangle. The values match the Alignment enums
	/// of the Renvaren controls, so a control's alignment casts to this one.
	/// </summary>
	public enum Alignment
	{
		TopLeft = 0,
		TopCenter = 1,
		TopRight = 2,
		MiddleLeft = 3,
		MiddleCenter = 4,
		MiddleRight = 5,
		BottomLeft = 6,
		BottomCenter = 7,
		BottomRight = 8,
		/// <summary>No alignment of its own: the owner's alignment applies.</summary>
		Default = 9,
		CenterLeft = MiddleLeft,
		CenterRight = MiddleRight
	}

	/// <summary>
	/// Options of GraphicsEx.DrawAlignedString.
	/// </summary>
	[System.Flags]
	public enum DrawStringOptions
	{
		None = 0,
		/// <summary>One line, cut at the rectangle's edge.</summary>
		Clip = 1,
		/// <summary>Breaks the text into lines at word boundaries.</summary>
		BreakJustify = 2,
		/// <summary>Lays the lines out right to left.</summary>
		BreakRtl = 4,
		/// <summary>Text that does not fit is drawn cut off, without an ellipsis.</summary>
		DrawHiddenText = 8
	}

	/// <summary>
	/// Corners of a rectangle that are drawn rounded.
	/// </summary>
	[System.Flags]
	public enum RoundedCornerStyles
	{
		None = 0,
		TopLeft = 1,
		TopRight = 2,
		BottomLeft = 4,
		BottomRight = 8,
		All = TopLeft | TopRight | BottomLeft | BottomRight
	}
}
