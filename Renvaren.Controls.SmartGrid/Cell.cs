/*
 * Represents one grid cell, located by row and column index, and paints it. Size, style, image and
 * data are read live from the owning grid's Column and Row, while pixel position and selection are
 * kept per cell. The Selected and Data setters report changes back to the grid through
 * SetChangeLocal. Draw fills the background and splits the cell into an image rectangle and a
 * padded text rectangle. It then draws the image, the text with an optional tooltip, and the
 * border, taking any color the style leaves Transparent from the grid by CellTypeIndex.
 */
using System;
using System.Drawing;
using Renvaren.Drawing;

namespace Renvaren.Controls.SmartGrid
{
	public class Cell
	{
		public readonly int RowIndex;
		public readonly int ColumnIndex;
		public readonly Column Column;
		public readonly Row Row;

		protected SmartGrid Parent;

		private int m_X;
		private int m_Y;
		private int m_Width;
		private int m_Height;
		private Style m_Style;

		private bool m_bSelected;
		private bool m_border;
		private Color m_borderColor;
		private int m_borderWidth;
		/// <summary>
		/// Creates an unselected cell with no pixel position, using -1 for both X and Y.
		/// </summary>
		internal Cell(SmartGrid parent, int rowIndex, int columnIndex)
			: this(parent, rowIndex, columnIndex, -1, -1, false)
		{
		}

		internal Cell(SmartGrid parent, int rowIndex, int columnIndex, int x, int y, bool bSelected)
		{
			RowIndex = rowIndex;
			ColumnIndex = columnIndex;
			Parent = parent;
			m_X = x;
			m_Y = y;
			Column = parent.Columns[columnIndex];
			Row = parent.Rows[rowIndex];
			// These stored sizes are only a fallback, because Width and Height read the live
			// Column and Row values whenever those exist.
			m_Width = (Column != null ? Column.Width : SmartGrid.DefaultColumnWidth);
			m_Height = (Row != null ? Row.Height : SmartGrid.DefaultRowHeight);
			m_Style = Column.GetStyle(this);
			m_bSelected = bSelected;

			m_border = false;
			m_borderColor = Color.Black;
		}

		/// <summary>
		/// The copy is rebuilt from the same grid, so column, row and style are read again, while
		/// border settings are not copied and start with no border.
		/// </summary>
		internal Cell(Cell cell)
			: this(cell.Parent, cell.RowIndex, cell.ColumnIndex, cell.X, cell.Y, cell.Selected)
		{
		}

		public virtual bool IsInEditMode
		{
			get { return Parent.IsInEditMode(this); }
		}

		public int X
		{
			get { return m_X; }
		}

		public int Y
		{
			get { return m_Y; }
		}

		public bool Alternating
		{
			// Odd row indices count as alternating: RowIndex 3 gives true and RowIndex 4 gives
			// false.
			get { return (RowIndex & 0x1) == 1; }
		}

		public bool Header
		{
			// A negative index on either axis marks a header cell.
			get { return ColumnIndex < 0 || RowIndex < 0; }
		}

		public virtual bool Selected
		{
			get { return m_bSelected; }
			set
			{
				// The grid is notified only when the value actually changes.
				if (m_bSelected != value)
				{
					m_bSelected = value;
					Parent.SetChangeLocal(this, false);
				}
			}
		}

		public int Width
		{
			get
			{
				if (Column != null)
					return Column.Width;
				return m_Width;
			}
		}

		public int Height
		{
			get
			{
				if (Row != null)
					return Row.Height;
				return m_Height;
			}
		}

		public virtual Image Image
		{
			get { return Column.GetImage(this); }
			set { }
		}

		public object Data
		{
			get { return Row[Column]; }
			set
			{
				// Writes through the Row indexer and then notifies the grid with true, whereas the
				// Selected setter passes false.
				Row[Column] = value;
				Parent.SetChangeLocal(this, true);
			}
		}

        public virtual string Text
		{
            // The text is the row's data for this column, formatted by the current style.
            get { return Style.Format(Data); }
			set { }
		}

		public virtual Style Style
		{
			get { return Column.GetStyle(this); }
			set { }
		}

		public bool Border
		{
			get { return m_border; }
			set 
			{
				if (m_border != value)
				{
					m_border = value;
				}
			}
		}

		public Color BorderColor
		{
			get { return m_borderColor; }
			set { m_borderColor = value; }
		}

		public int BorderWidth
		{
			get { return m_borderWidth; }
			set { m_borderWidth = value; }
		}

		internal int CellTypeIndex
		{
			get
			{
				// Checks run in priority order, so a selected header reports Header and a selected
				// odd row reports Selected.
				if (Header)
					return (int)CellType.Header;
				if (Selected)
					return (int)CellType.Selected;
				if (Alternating)
					return (int)CellType.Alternating;
				return (int)CellType.Normal;
			}
		}

		protected internal virtual void Draw(Graphics gr)
		{
			// get cell properties
			bool RightToLeft = (Parent != null ? Parent.RightToLeft : false);
			Style style = Style;
			int width = Width;
			int height = Height;
			int typeIndex = CellTypeIndex;
			// get the background color
			Color backColor = style.BackColor;
			// A Transparent style color means the grid's color for this cell type is used instead.
			if (backColor == Color.Transparent)
				backColor = Parent.GetColor(typeIndex);
			// draw the background rectangle
			bool drawGridLines = (Parent != null && Parent.GridLines);
			// With a column grid line, the fill is one pixel narrower and, under RightToLeft,
			// shifted right by one, which leaves the line's pixel column unpainted. Headers, and
			// cells when grid lines are on, also lose one pixel of height.
			bool columnGridLine = (Column != null && Column.GridLine);
			if ((Header && Parent != null && Parent.HeaderVistaStyle) ||
				(Selected && Parent != null && Parent.SelectionVistaStyle))
			{
				GradientFill.DrawVistaGradient(gr, backColor,
					new Rectangle(m_X + (((RightToLeft) && columnGridLine) ? 1 : 0), m_Y, width - (columnGridLine ? 1 : 0), height - ((!Header && !drawGridLines) ? 0 : 1)),
					FillDirection.Vertical);
			}
			else
			{
				gr.FillRectangle(SmartGrid.GetBrush(backColor),
					m_X + (((RightToLeft) && columnGridLine) ? 1 : 0), m_Y, width - (columnGridLine ? 1 : 0), height - ((!Header && !drawGridLines) ? 0 : 1));
			}
			// get the image and text for the cell
			ImagePosition imgPos = style.ImagePosition;
			// A Foreground image suppresses the text and None suppresses the image, while
			// Background and Foreground both give the image the whole cell.
			string str = (imgPos != ImagePosition.Foreground ? Text : null);
			Image img = (imgPos != ImagePosition.None ? Image : null);
			// calculate the image rectangle and the text rectangle
			float dpiX = gr.DpiX/96;
			float dpiY = gr.DpiY/96;
			int paddingLeft = (int)(2 * dpiX);
			int paddingTop = (int)(1 * dpiY);
			int paddingWidth = (int)(4 * dpiX);
			int paddingHeight = (int)(2 * dpiY);
			Rectangle r1, r2;
			if (imgPos == ImagePosition.Background || imgPos == ImagePosition.Foreground)
			{
				r1 = new Rectangle(m_X, m_Y, width, height);
				r2 = new Rectangle(m_X + paddingLeft, m_Y + paddingTop, width - paddingWidth, height - paddingHeight);
			}
			else if (img != null)
			{
				int imageWidth = img.Width;
				// The image width may be scaled by the grid's scale factor and is then clamped to
				// the cell width.
				if (style.AutoResize && SmartGrid.ScaleFactor.Width != 1)
					imageWidth = (int)(SmartGrid.ScaleFactor.Width * imageWidth);
				imageWidth = Math.Min(imageWidth, width);
				if (imgPos == ImagePosition.Left)
				{
					r1 = new Rectangle(m_X, m_Y, imageWidth, height);
					r2 = new Rectangle(m_X + imageWidth + paddingLeft, m_Y + paddingTop,
						width - imageWidth - paddingWidth, height - paddingHeight);
					// The text is dropped when the image leaves no width for it.
					if (r2.Width <= 0)
						str = null;
				}
				else
				{
					// Any position other than Left puts the image against the right edge: for
					// width 100 and a 16-pixel image at 96 DPI, r1.X is m_X + 84 and the text
					// width is 80.
					r1 = new Rectangle(m_X + width - imageWidth, m_Y, imageWidth, height);
					if (r1.X < 0) r1.X = 0;
					r2 = new Rectangle(m_X + paddingLeft, m_Y + paddingTop,
						width - imageWidth - paddingWidth, height - paddingHeight);
					if (r2.Width <= 0)
						str = null;
				}
			}
			else
			{
				r1 = Rectangle.Empty;
				r2 = new Rectangle(m_X + paddingLeft, m_Y + paddingTop, width - paddingWidth, height - paddingHeight);
			}
			// if there is image - draw it
			if (img != null)
			{
				Alignment align = style.ImageAlignment;
				if (align == Alignment.Default)
					align = Column.Alignment;
				Color transparent = style.TransparentColor;
				// AutoTransparent takes the image's top-left pixel as the transparent color.
				if (style.AutoTransparent)
					transparent = ((Bitmap)img).GetPixel(0, 0);
				Utility.DrawImage(gr, img, r1, transparent, (Renvaren.Drawing.Alignment)align, style.AutoResize);
			}
			// if there is text - draw it
			if (str != null)
			{
                // choose color
                Color foreColor = style.ForeColor;
                // Disabled rows use the style's disabled color and fall back to the grid's; the
                // type-based fore color applies only if the result is still Transparent.
                if(!Row.Enabled)
                {
                    foreColor = style.DisabledColor;
                    if (foreColor == Color.Transparent)
                        foreColor = Parent.GetColor(10/*DisabledColor*/);
                }
				if (foreColor == Color.Transparent)
					foreColor = Parent.GetColor(4 + typeIndex /*ForeColor + typeIndex*/);
				Alignment align = style.TextAlignment;
				if (align == Alignment.Default)
					align = Column.Alignment;
				DrawStringOptions opt = 0;
				if (Parent != null)
				{
					opt |= SmartGrid.GetRtlWordWrap(Parent.RightToLeft);
					if (Parent.ShowToolTips && Parent.ToolTipType == ToolTipType.InPlace)
						opt |= DrawStringOptions.DrawHiddenText;
				}
				Rectangle toolTipWindow = Rectangle.Empty;
				// When DrawAlignedString returns false and tooltips are on, a tooltip is drawn for
				// r2 using the window that call reported.
				if (!GraphicsEx.DrawAlignedString(gr, str, style.Font, SmartGrid.GetBrush(foreColor), r2, (Renvaren.Drawing.Alignment)align, opt, out toolTipWindow) &&
					Parent != null && Parent.ShowToolTips)
				{
					Utility.DrawToolTip(Parent, gr, SmartGrid.GetBrush(foreColor), r2, toolTipWindow, str,
						Column != null ? Column.ToolTipClickWeight : -1);
				}
			}
			// draw border
			if (m_border)
			{
				// The pen from SmartGrid.GetPen is widened for the border and set back to width 1
				// afterwards.
				Pen myPen = SmartGrid.GetPen(m_borderColor);
				myPen.Width = m_borderWidth;
				// The border is inset by half the pen width: a width of 4 on a 100x20 cell gives
				// the rectangle (m_X+2, m_Y+2, 94, 14).
				Rectangle borderRect = new Rectangle(m_X + m_borderWidth / 2, m_Y + m_borderWidth / 2,
					width - 2 - (m_borderWidth / 2) * 2, height - 2 - (m_borderWidth / 2) * 2);
				gr.DrawRectangle(myPen, borderRect);
				myPen.Width = 1;
			}
		}
	}
}
