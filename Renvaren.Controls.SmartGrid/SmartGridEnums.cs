namespace Renvaren.Controls.SmartGrid
{
	using System;

	/// <summary>
	/// Placement of a cell's text or image. The values match Renvaren.Drawing.Alignment, which
	/// draws them.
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
		/// <summary>A style's alignment that takes the column's.</summary>
		Default = 9,
		// The names GEO mobile's designer code uses.
		Near = MiddleLeft,
		Left = MiddleLeft,
		Far = MiddleRight,
		Center = MiddleCenter,
		Centered = MiddleCenter
	}

	/// <summary>
	/// How a column's width is worked out. The bits combine: AllCells is the cells and the header.
	/// </summary>
	public enum AutoSizeColumnMode
	{
		/// <summary>The grid's AutoSizeColumnsMode applies.</summary>
		NotSet = 0,
		/// <summary>The width stays as set.</summary>
		None = 1,
		ColumnHeader = 2,
		AllCellsExceptHeader = 4,
		AllCells = AllCellsExceptHeader | ColumnHeader,
		DisplayedCellsExceptHeader = 8,
		DisplayedCells = DisplayedCellsExceptHeader | ColumnHeader,
		/// <summary>The columns share the free width by their FillWeight.</summary>
		Fill = 16,
		// The names GEO mobile's designer code uses.
		Header = ColumnHeader,
		HeaderText = ColumnHeader,
		ColumnEntries = AllCellsExceptHeader,
		FitToCellsAndHeader = AllCells,
		DisplayedCellsAndHeader = DisplayedCells,
		Proportional = Fill,
		AllCellsFill = Fill,
		ColumnsFillAvailableSpace = Fill,
		MinimumWidth = None
	}

	/// <summary>
	/// The grid-wide column sizing; a column whose own mode is NotSet takes it. The values are
	/// those of AutoSizeColumnMode.
	/// </summary>
	public enum AutoSizeColumnsMode
	{
		None = AutoSizeColumnMode.None,
		ColumnHeader = AutoSizeColumnMode.ColumnHeader,
		CellsExceptHeader = AutoSizeColumnMode.AllCellsExceptHeader,
		AllCells = AutoSizeColumnMode.AllCells,
		DisplayedCellsExceptHeader = AutoSizeColumnMode.DisplayedCellsExceptHeader,
		DisplayedCells = AutoSizeColumnMode.DisplayedCells,
		Fill = AutoSizeColumnMode.Fill
	}

	/// <summary>
	/// How a row's height is worked out.
	/// </summary>
	public enum AutoSizeRowMode
	{
		/// <summary>The grid's AutoSizeRowsMode applies.</summary>
		NotSet = 0,
		/// <summary>The height stays as set.</summary>
		None = 1,
		/// <summary>Measured from the row's cells, whenever sizing runs.</summary>
		AllCells = 2,
		/// <summary>Measured once, and again only after the row was marked for it.</summary>
		DisplayedCells = 3,
		/// <summary>Keeps its height.</summary>
		CellsExceptHeader = 4
	}

	/// <summary>
	/// Which rows the grid sizes; the bits combine.
	/// </summary>
	[Flags]
	public enum AutoSizeRowsMode
	{
		None = 0,
		HeaderRow = 1,
		AllCellsExceptHeaderRow = 2,
		AllCells = HeaderRow | AllCellsExceptHeaderRow,
		DisplayedCellsExceptHeaderRow = 4,
		DisplayedCells = HeaderRow | DisplayedCellsExceptHeaderRow
	}

	/// <summary>
	/// The editor a column's cells open.
	/// </summary>
	public enum CellEditType
	{
		None = 0,
		TextBox = 1,
		CheckBox = 2,
		/// <summary>The control set in Column.CellEditCustomControl.</summary>
		Custom = 3,
		// The names GEO mobile's designer code uses.
		Text = TextBox,
		Always = TextBox,
		ReadOnlyCheckBox = CheckBox,
		Select = CheckBox,
		Image = None
	}

	/// <summary>
	/// Index of a cell's kind in the grid's colour table.
	/// </summary>
	public enum CellType
	{
		Normal = 0,
		Alternating = 1,
		Selected = 2,
		Header = 3
	}

	/// <summary>
	/// What changed in the rows or columns.
	/// </summary>
	public enum ChangeType
	{
		Other = 0,
		Insert = 1,
		Remove = 2,
		Clear = 3
	}

	/// <summary>
	/// When a cell's editor opens and whether the arrow keys leave it.
	/// </summary>
	public enum EditMode
	{
		/// <summary>Only by code; the arrow keys stay in the editor.</summary>
		None = 0,
		/// <summary>On selecting the cell; the arrow keys move the editor to the next cell.</summary>
		Auto = 1,
		/// <summary>On Enter or a click; Enter in the editor commits.</summary>
		OnEnter = 2,
		/// <summary>Like Auto, but the arrow keys are left to a custom editor.</summary>
		ManualAll = 3,
		// The names GEO mobile's designer code uses.
		Off = None,
		ReadOnly = None,
		Always = Auto,
		FirstClick = Auto,
		OnSelect = Auto,
		Single = Auto,
		DropDown = Auto,
		Batch = OnEnter,
		Custom = ManualAll,
		DontCheckNavKeys = ManualAll
	}

	/// <summary>
	/// What caused a scroll.
	/// </summary>
	public enum ScrollMode
	{
		ScrollBar = 0,
		TouchScrollStart = 1,
		TouchScroll = 2,
		TouchScrollEnd = 3
	}

	/// <summary>
	/// Side of the vertical scroll bar; Default follows RightToLeft.
	/// </summary>
	public enum ScrollAlign
	{
		Default = 0,
		Left = 1,
		Right = 2
	}

	/// <summary>
	/// Edges reached by a scroll.
	/// </summary>
	[Flags]
	public enum ScrollEdge
	{
		None = 0,
		Left = 1,
		Right = 2,
		Top = 4,
		Bottom = 8
	}

	/// <summary>
	/// Scroll directions.
	/// </summary>
	[Flags]
	public enum ScrollType
	{
		None = 0,
		Horizontal = 1,
		Vertical = 2
	}

	/// <summary>
	/// Where a cell's image goes relative to its text.
	/// </summary>
	public enum ImagePosition
	{
		Left = 0,
		Right = 1,
		/// <summary>Behind the text, over the whole cell.</summary>
		Background = 2,
		/// <summary>Over the whole cell, without the text.</summary>
		Foreground = 3,
		/// <summary>No image.</summary>
		None = 4,
		// The names GEO mobile's designer code uses.
		Far = Right,
		RightOfText = Right,
		ImageOnly = Foreground,
		Hide = None
	}

	/// <summary>
	/// How a cell's text that does not fit is shown.
	/// </summary>
	public enum ToolTipType
	{
		/// <summary>A tooltip window opens when the cut text is tapped.</summary>
		Dynamic = 0,
		/// <summary>The text is drawn cut off, and tapping shows it whole.</summary>
		InPlace = 1,
		/// <summary>A small triangle in the cell's corner marks the cut text.</summary>
		Triangle = 2
	}

	/// <summary>
	/// Which way the rows follow a finger.
	/// </summary>
	public enum TouchScrollDirection
	{
		/// <summary>The content moves with the finger.</summary>
		Inverse = 0,
		/// <summary>The content moves against the finger, like a scroll bar.</summary>
		Normal = 1
	}

	/// <summary>
	/// When CustomizeCell is raised: on every change (Change) or only when the cells are cleared
	/// and drawn anew (Clear).
	/// </summary>
	public enum CustomizeCellMode
	{
		Change = 0,
		Clear = 1
	}

	/// <summary>
	/// Widths of the grid's fixed columns.
	/// </summary>
	internal static class ColumnType
	{
		/// <summary>The row header column.</summary>
		internal const int Row = SmartGrid.DefaultRowHeaderWidth;
	}

	public delegate void ColumnResizeHandler(object sender, ColumnResizeEventArgs e);
	public delegate void RowResizeHandler(object sender, RowResizeEventArgs e);
	public delegate void RowAddingEventHandler(object sender, RowAddingEventArgs e);
	public delegate void ScrollEventHandler(object sender, ScrollEventArgs e);
	internal delegate void ScrollVisibleEventHandler(object sender, ScrollVisibleEventArgs e);
}
