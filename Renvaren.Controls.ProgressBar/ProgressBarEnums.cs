namespace Renvaren.Controls.ProgressBar
{
	/// <summary>
	/// How the progress is shown.
	/// </summary>
	public enum ProgressBarBarStyle
	{
		/// <summary>One bar that grows with the value.</summary>
		Continuous = 0,
		/// <summary>Separate blocks, as many as the value fills.</summary>
		Blocks = 1,
		/// <summary>Blocks, the last one cut to the exact value.</summary>
		ContinuousBlocks = 2,
		/// <summary>A bar that runs to and fro without a value.</summary>
		MarqueeContinuous = 3,
		/// <summary>A group of blocks that runs to and fro without a value.</summary>
		MarqueeBlocks = 4,
		// The names GEO mobile's code uses.
		Normal = Continuous,
		Marquee = MarqueeContinuous
	}

	/// <summary>
	/// Border of the control or of the bar.
	/// </summary>
	public enum ProgressBarBorderStyle
	{
		None = 0,
		Solid = 1,
		Rounded = 2
	}

	/// <summary>
	/// How a gradient or image fills the bar.
	/// </summary>
	public enum ProgressBarBarFillStyle
	{
		/// <summary>Stretched over the bar as far as it reaches.</summary>
		Stretched = 0,
		/// <summary>Laid over the whole control; the bar shows its part.</summary>
		FixedToControl = 1,
		/// <summary>Repeated in every block.</summary>
		FixedToBlock = 2
	}

	/// <summary>
	/// Movement of the marquee.
	/// </summary>
	public enum ProgressBarMarqueeStyle
	{
		/// <summary>Runs out at one edge and comes in at the other.</summary>
		Move = 0,
		/// <summary>Like Move, but stays inside the control.</summary>
		MoveInside = 1,
		/// <summary>Turns back when it has left the control.</summary>
		Bounce = 2,
		/// <summary>Turns back at the control's edges.</summary>
		BounceInside = 3,
		// The name GEO mobile's designer code uses.
		SegmentsRightToLeft = Move
	}
}
