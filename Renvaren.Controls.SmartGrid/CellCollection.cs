/*
 * Builds and holds a two-dimensional array of Cell objects for the part of the grid that is on
 * screen, then paints, hit-tests and resizes through it. Create must run first. It reads the
 * client rectangle, finds the visible column range with GetVisibleColumns, and gathers the header,
 * docked and scrolled rows with CreateListOfVisibleRows. It then fills m_Cells with one cell per
 * visible row and column, offering cells to the parent's customize hook. Draw paints border,
 * background, cells and grid lines. RowToDisplay and ColumnToDisplay map data indexes to positions
 * in m_Cells, and BeginResize, DrawDragDrop and FinishResize share m_resizex and m_resizey across
 * one drag.
 */
namespace Renvaren.Controls.SmartGrid
{
	using System;
	using System.Drawing;
	using System.Collections;
	using System.Collections.Generic;
	using System.Windows.Forms;

	/// <summary>
	/// Create, store and provide access to cells
	/// </summary>
	public class CellCollection
    {
		/// <summary>
		/// Inclusive range of scrolling column indexes in view, set by GetVisibleColumns and read
		/// by Create to size m_Cells; when iLastVisibleColumn is -1, Create drops the cell array.
		/// </summary>
		int iFirstVisibleColumn;
        int iLastVisibleColumn;

        /// <summary>
        /// Pairs a row with its data index so the header row can be carried at index -1 alongside
        /// real rows in the visible list.
        /// </summary>
        class RowWithIndex
        {
            public Row Row;
            public int Index;
            public RowWithIndex(Row row, int index)
            {
                Row = row;
                Index = index;
            }
        }

        /// <summary>
        /// Visible rows in screen order, rebuilt by Create; its count matches the first dimension
        /// of m_Cells, which RowToDisplay, BeginResize and GetCellAtPoint rely on.
        /// </summary>
        private List<RowWithIndex> m_Rows = new List<RowWithIndex>();

		/// <summary>
		/// Visible cells indexed [screen row, screen column]. Screen column 0 is the row header
		/// when shown, then come the docked columns, then the scrolled range. Null when Create
		/// finds nothing to show.
		/// </summary>
		internal Cell[,] m_Cells;

        /// <summary>
        /// Client rectangle captured by Create from CalculateClientRect; it serves as the clip and
        /// the bounds for drawing, resizing and hit tests.
        /// </summary>
        private int m_x;
		private int m_y;
		private int m_width;
		private int m_height;

		/// <summary>
		/// Screen column or screen row being resized between BeginResize and FinishResize; -1 means
		/// none, and BeginResize sets only one of the two.
		/// </summary>
		private int m_resizex=-1;
		private int m_resizey=-1;

		/// <summary>
		/// Pixel extent of the painted grid, set by Create; GridHeight is capped at m_height, and
		/// DrawBackground fills whatever lies beyond these.
		/// </summary>
		internal int GridWidth;
		internal int GridHeight;

        /// <summary>
        /// True when the rows gathered by Create end at or above the client height.
        /// </summary>
        internal bool DocumentFitsVertically;

        private SmartGrid Parent;

        /// <summary>
        /// One event-args object is reused for every customize callback, so a handler that keeps it
        /// sees its Cell overwritten by the next call.
        /// </summary>
        CustomizeCellEventArgs CustomizeArgs = new CustomizeCellEventArgs();

		internal CellCollection(SmartGrid parent)
		{
			Parent = parent;
		}

		internal void SetParent(SmartGrid parent)
		{
			Parent = parent;
		}

        /// <summary>
        /// Offsets the rectangle by half the pen width so a thick pen stays inside the control;
        /// e.g. a 3-pixel pen gives dx 1 and a rectangle of Width-3 by Height-3 at (1,1).
        /// </summary>
        private void DrawBorder(Graphics gr)
        {
            if (Parent.BorderStyle == BorderStyle.None)
                return;

            int penWidth = (int)Parent.m_borderPen.Width;
            int dx = penWidth / 2;
            if (dx < 0)
                dx = 0;

            int dw = 0;
            
            gr.DrawRectangle(Parent.m_borderPen, dx, dx, Parent.Width - dw - penWidth, Parent.Height - dw - penWidth);
        }

        /// <summary>
        /// Fills only client area not covered by cells: the whole client rectangle when there are
        /// no cells, otherwise the strip beside the grid and the strip below it.
        /// </summary>
        private void DrawBackground(Graphics gr)
        {
            SolidBrush brush = (SolidBrush)SmartGrid.GetBrush(Parent.BackgroundColor);
            
            if (m_Cells == null)
            {
                Rectangle allBackgoundRect = new Rectangle(m_x, m_y, m_width, m_height);

                gr.FillRectangle(brush, allBackgoundRect);
                return;
            }

            bool rtl = Parent != null ? Parent.RightToLeft : false;

            if (GridWidth < m_width)
            {
                // Example: m_width 500 and GridWidth 300 give a 199-pixel strip starting at
                // m_x+301 left-to-right, or at m_x right-to-left; its height stops at GridHeight
                // because the strip below is filled next.
                Rectangle rightBackgoundRect = new Rectangle(rtl ? m_x : m_x + GridWidth + 1, m_y, m_width - GridWidth - 1, GridHeight);
                gr.FillRectangle(brush, rightBackgoundRect);
            }
            if (GridHeight < m_height)
            {
                //down
                Rectangle downBackgoundRect = new Rectangle(m_x, m_y + GridHeight, m_width, m_height - GridHeight);
                gr.FillRectangle(brush, downBackgoundRect);
            }
        }

        /// <summary>
        /// A non-negative iIndex repaints from that screen row (bVertical) or screen column to the
        /// end; a negative one repaints only the first -iIndex rows or columns. Rows in
        /// rowsChanged, given as data indexes, are redrawn afterwards.
        /// </summary>
        private void DrawCells(Graphics gr, int iIndex, bool bVertical, SmartGrid.DrawState state, Hashtable rowsChanged)
        {
            if (m_Cells != null)
            {
                // The sweep is skipped only for a Changed state that names specific rows, so then
                // just those rows are painted.
                if (state != SmartGrid.DrawState.Changed || rowsChanged.Count == 0)
                {
                    // scrolling or drawing all
                    if (iIndex >= 0)
                    {
                        int iRows = m_Cells.GetLength(0);
                        int iColumns = m_Cells.GetLength(1);
                        for (int r = bVertical ? iIndex : 0; r < iRows; r++)
                        {
                            // to paint focused editor correctly
                            for (int c = iColumns - 1; c >= (bVertical ? 0 : iIndex); c--)
                            {
                                m_Cells[r, c].Draw(gr);
                            }
                        }
                    }
                    else
                    {
                        // The vertical sweep starts after the header and docked rows, which
                        // CreateListOfVisibleRows always places at the top; e.g. a visible header
                        // and 2 docked rows give iStart 3.
                        int iStart = Parent.DockedRows + (Parent.ColumnHeadersVisible ? 1 : 0);

                        int iRows = m_Cells.GetLength(0);
                        int iColumns = m_Cells.GetLength(1);

                        // Clamps the count to the array size; e.g. iIndex -4 with 10 screen rows
                        // repaints screen rows iStart to 3.
                        if (bVertical)
                            iRows = -iIndex > iRows ? iRows : -iIndex;
                        else
                            iColumns = -iIndex > iColumns ? iColumns : -iIndex;

                        for (int r = bVertical ? iStart : 0; r < iRows; r++)
                        {
                            // to paint focused editor correctly
                            for (int c = iColumns - 1; c >= 0; c--)
                            {
                                m_Cells[r, c].Draw(gr);
                            }
                        }
                    }
                }

                // drawing of changed rows
                foreach (int row in rowsChanged.Keys)
                {
                    // Rows that are not on screen map to -1 and are skipped.
                    int dspRow = RowToDisplay(row);
                    int iColumns = m_Cells.GetLength(1);

                    if (dspRow >= 0)
                    {
                        // to paint focused editor correctly
                        for (int c = iColumns - 1; c >= 0; c--)
                        {
                            m_Cells[dspRow, c].Draw(gr);
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Draws one-pixel lines as filled rectangles. Vertical lines go at the trailing edge of
        /// each column whose GridLine is set, and horizontal lines under each row when GridLines is
        /// on. Header-coloured lines go under the header and docked rows and beside the row headers
        /// and docked columns.
        /// </summary>
        private void DrawGrid(Graphics gr)
        {
            if (m_Cells == null)
                return;

            bool rtl = Parent != null ? Parent.RightToLeft : false;
            int columns = m_Cells.GetLength(1);
            int rows = m_Rows.Count;
            int dockedColumns = Parent.DockedColumns;
            int dockedRows = Parent.DockedRows;
            int allColumns = Parent.Columns.Count;
            if (dockedColumns > allColumns)
                dockedColumns = allColumns;
            // X past which scrolled columns may draw their lines: the end offset of the docked
            // columns, plus the client origin (subtracted right-to-left), plus the scrollbar width
            // when RightToLeft and RightToLeftVScroll differ. Scrolled columns whose edge lies at
            // or before it get no body line.
            int dockedOffsetX = Parent.Columns.m_ColumnDistances[dockedColumns] + (rtl ? -m_x : m_x) + (Parent.ScrollVVisible && Parent.RightToLeft ^ Parent.RightToLeftVScroll ? Parent.ScrollWidth - Parent.ScrollbarBorder : 0);

            if (columns == 0 || rows == 0)
                return;

            int headerRowIndex = Parent.ColumnHeadersVisible ? 0 : -1;
            int headerColIndex = Parent.RowHeadersVisible ? 0 : -1;
            // Screen row of the last docked row, or -1 when none are docked; e.g. a header at
            // index 0 and 2 docked rows give 2, so the line under screen row 2 uses the header
            // colour.
            int dockedRowIndex = dockedRows > 0 ? headerRowIndex + dockedRows : -1;
            int dockedColIndex = dockedColumns > 0 ? headerColIndex + dockedColumns : -1;

            // Lines start at the outer edge of the top-left cell, which is its right edge in
            // right-to-left layouts.
            int xStart = m_Cells[0, 0].X + (rtl ? m_Cells[0, 0].Width : 0);
            int yStart = m_Cells[0, 0].Y;
            // One less than the header cell height, so header-coloured vertical lines end on the
            // header's own bottom line.
            int headerHeight = Parent.ColumnHeadersVisible ? m_Cells[0, 0].Height - 1 : 0;
            int rowHeadersWidth = Parent.RowHeadersVisible ? m_Cells[0, 0].Width : 0;

            // draw vertical lines
            for (int col = 0; col < columns; col++)
            {
                Cell cell = m_Cells[0, col];
                // Trailing edge of the column: its last pixel left-to-right, its X right-to-left.
                int xLine = cell.X + (rtl ? 0 : cell.Width - 1);
                
                if (cell.Column.GridLine)
                {
                    // header line
                    if (headerHeight > 0)
                        if (col < dockedColumns || (rtl ? m_width - xLine : xLine) > dockedOffsetX)
                            gr.FillRectangle(SmartGrid.GetBrush(Parent.HeaderGridLineColor), xLine, yStart, 1, headerHeight + 1);
                    // grid line
                    if (col >= Parent.DockedColumns && (rtl ? m_width - xLine : xLine) <= dockedOffsetX)
                        continue;

                    gr.FillRectangle(SmartGrid.GetBrush(Parent.GridLineColor), xLine, yStart + headerHeight, 1, GridHeight - headerHeight);
                }
            }           
            
            // Far end of the last screen column; horizontal line widths are xEnd - xStart, or
            // xStart - xEnd right-to-left.
            int xEnd = m_Cells[0, columns-1].X + (rtl ? 0 : m_Cells[0, columns-1].Width);

            // draw horizontal lines
            if (Parent.GridLines)
            {
                for (int row = 0; row < rows; row++)
                {
                    int yLine = m_Cells[row, 0].Y + m_Cells[row, 0].Height - 1;
                    // header lines
                    if (row == headerRowIndex || row == dockedRowIndex)
                        gr.FillRectangle(SmartGrid.GetBrush(Parent.HeaderGridLineColor), rtl ? xEnd : xStart, yLine, rtl ? xStart - xEnd : xEnd - xStart, 1);
                    else
                    {
                        // Ordinary rows get a header-coloured segment under the row header and a
                        // grid-coloured line across the remaining width.
                        if (rowHeadersWidth > 0)
                            gr.FillRectangle(SmartGrid.GetBrush(Parent.HeaderGridLineColor), rtl ? xStart - rowHeadersWidth : xStart, yLine, rtl ? rowHeadersWidth : rowHeadersWidth, 1);
                        // grid lines                        
                        gr.FillRectangle(SmartGrid.GetBrush(Parent.GridLineColor), rtl ? xEnd : xStart + rowHeadersWidth, yLine, rtl ? xStart - xEnd - rowHeadersWidth : xEnd - xStart - rowHeadersWidth, 1);
                    }
                }
            }
            else
            {
                // Without grid lines only the header and docked separators are drawn. The docked
                // index is checked against the row count because fewer rows may be on screen than
                // are docked.
                if (headerRowIndex >= 0)
                {
                    int yLine = m_Cells[headerRowIndex, 0].Y + m_Cells[headerRowIndex, 0].Height - 1;
                    gr.FillRectangle(SmartGrid.GetBrush(Parent.HeaderGridLineColor), rtl ? xEnd : xStart, yLine, rtl ? xStart - xEnd : xEnd - xStart, 1);
                }
                if (dockedRowIndex >= 0 && dockedRowIndex < m_Cells.GetLength(0))
                {
                    int yLine = m_Cells[dockedRowIndex, 0].Y + m_Cells[dockedRowIndex, 0].Height - 1;
                    gr.FillRectangle(SmartGrid.GetBrush(Parent.HeaderGridLineColor), rtl ? xEnd : xStart, yLine, rtl ? xStart - xEnd : xEnd - xStart, 1);
                }
            }

            // left (RTL: right) side of row headers line
            if (headerColIndex >= 0)
            {
                int xLine = m_Cells[0, headerColIndex].X + (rtl ? 0 : m_Cells[0, headerColIndex].Width - 1);
                gr.FillRectangle(SmartGrid.GetBrush(Parent.HeaderGridLineColor), xLine, yStart, 1, GridHeight);
            }
            // left (RTL: right) side of docked row headers line
            if (dockedColIndex >= 0)
            {
                int xLine = m_Cells[0, dockedColIndex].X + (rtl ? 0 : m_Cells[0, dockedColIndex].Width - 1);
                gr.FillRectangle(SmartGrid.GetBrush(Parent.HeaderGridLineColor), xLine, yStart, 1, GridHeight);
            }
        }

        /// <summary>
        /// Paints the border unclipped, then background, cells and grid lines clipped to the client
        /// rectangle so they cannot spill past it, and resets the clip at the end.
        /// </summary>
        internal void Draw(Graphics gr, int iIndex, bool bVertical, SmartGrid.DrawState state, Hashtable rowsChanged)
        {
            if (Parent == null) 
                return;

            DrawBorder(gr);

            if (Parent != null)
                gr.Clip = new Region(new Rectangle(m_x, m_y, m_width, m_height));
            
            DrawBackground(gr);            

            DrawCells(gr, iIndex, bVertical, state, rowsChanged);
			
            DrawGrid(gr);

            gr.ResetClip();
        }

		/// <summary>
		/// Adds the header row at index -1 when column headers show, then rows with nonzero height.
		/// It starts at 0 while docked rows remain, otherwise at nTopMostRowIndex. It stops after
		/// the first row that pushes the running offset past height, so the last row may be partly
		/// visible. Returns the accumulated height including the starting offsety.
		/// </summary>
		private int CreateListOfVisibleRows(List<RowWithIndex> list, RowCollection rows, int docked, int nTopMostRowIndex, int offsety, int height)
		{
			int rcount = rows.Count;
			int visibleDocked = 0;

			if (Parent.ColumnHeadersVisible)
			{
				list.Add(new RowWithIndex(Parent.Rows.HeaderRow, -1));
				offsety += Parent.Rows.HeaderRow.Height;
			}

			int i;
			if (docked > 0)
				i = 0;
			else
				i = nTopMostRowIndex <= 0 ? 0 : nTopMostRowIndex;

			while (i < rcount)
			{
				Row r = rows[i];
				int rheight = r.Height;
				if (rheight > 0)
				{
					list.Add(new RowWithIndex(r, i));
					offsety += rheight;
					// Counts the rows added after the header; zero-height rows are not counted
					// toward the docked total.
					visibleDocked++;
				}

				i++;

				if (offsety > height)
				{
					break;
				}

				// Example: docked 2 and nTopMostRowIndex 10 add rows 0 and 1, then jump to row 10.
				// With nTopMostRowIndex -1, rows simply continue after the docked ones.
				if (docked > 0 && visibleDocked == docked && nTopMostRowIndex > -1)
				{
					i = nTopMostRowIndex;
					docked = 0;
				}
			}

			return offsety;
		}

		/// <summary>
		/// Linear search for the screen row whose first cell has the given data row index; -1 when
		/// it is off screen or there are no cells.
		/// </summary>
		internal int RowToDisplay(int ix)
		{
            if (m_Cells == null)
                return -1;

			for (int i = 0; i < m_Rows.Count; i++)
			{
				if (this.m_Cells[i, 0].RowIndex == ix)
				{
					return i;
				}
			}

			return -1;
		}

		/// <summary>
		/// Maps a data column index to its screen column by comparing Column objects in screen row
		/// 0; -1 when that column is not in view.
		/// </summary>
		private int ColumnToDisplay(int ix)
		{
			Column c = Parent.Columns[ix];
			if (m_Cells != null && m_Cells.GetLength(0) > 0)
			{
				for (int i = 0; i < m_Cells.GetLength(1); i++)
				{
					if (m_Cells[0, i].Column == c)
					{
						return i;
					}
				}
			}

			return -1;
		}

		/// <summary>
		/// Like m_Cells.GetLength but yields 0 when there are no cells.
		/// </summary>
		internal int GetLength(int nDimension)
		{
			if (m_Cells != null)
			{
				return m_Cells.GetLength(nDimension);
			}
			else
				return 0;
		}

        /// <summary>
        /// The first visible column is the last one whose offset plus dw is at or before
        /// ScrollHPos, but never less than docked. The last is the last one starting before
        /// ScrollHPos plus control width. Example: 3 columns at offsets 0, 100 and 200, no docking,
        /// ScrollHPos 150 and width 200 give first 1 and last 2.
        /// </summary>
        private void GetVisibleColumns()
        {
            int acount = Parent.Columns.Count;
            int[] dist = Parent.Columns.m_ColumnDistances;
            int docked = Parent.DockedColumns;
            if (docked > acount)
				docked = acount;

			// dw is the docked offset, less dist[0] when row headers are shown; it is added to
			// each column offset before comparing with the scroll position.
			int dw = dist[docked];
			if (Parent.RowHeadersVisible) 
				dw -= dist[0];
            
			int pwidth = Parent.Width;

            iFirstVisibleColumn = docked;

            if (dist[iFirstVisibleColumn] + dw <= Parent.ScrollHPos)
            {
                while (dist[iFirstVisibleColumn] + dw <= Parent.ScrollHPos && iFirstVisibleColumn < acount)
					iFirstVisibleColumn++;
				iFirstVisibleColumn--;
            }
    
            iLastVisibleColumn = iFirstVisibleColumn;
            // If the first column already starts past the window, the loop does not advance and
            // the decrement leaves iFirstVisibleColumn - 1, which is -1 when that was 0; Create
            // treats -1 as nothing to show.
            while (dist[iLastVisibleColumn] < Parent.ScrollHPos + pwidth && iLastVisibleColumn < acount)
				iLastVisibleColumn++;
			iLastVisibleColumn--;
        }

		/// <summary>
		/// Rebuilds m_Rows and m_Cells for the current size, scroll position, docking and headers.
		/// Returns false with m_Cells null when there is no parent, no column or no visible column.
		/// Otherwise it returns true only when the gathered rows reach at least the client height.
		/// </summary>
		internal bool Create()
		{
			if (Parent == null)
			{
				m_Cells = null;
				return false;
			}
            
			bool rtl = Parent != null ? Parent.RightToLeft : false;
	
			Size gridSize = Parent.Size;
			Rectangle r = Parent.CalculateClientRect();

			m_x = r.X;
			m_y = r.Y;
			m_width = r.Width;
			m_height = r.Height;

			int acols = Parent.Columns.Count;
            if (acols == 0)
            {
                m_Cells = null;
                return false;
            }

            int[] coldist = Parent.Columns.m_ColumnDistances;
            // takes inverted scrollbars on RTL grids into account -- the border goes on the left, but the grid expects it to go on the right
            int left = m_x + (Parent.ScrollVVisible && Parent.RightToLeft ^ Parent.RightToLeftVScroll
                ? Parent.ScrollWidth - Parent.ScrollbarBorder : 0);

            int top = m_y;

            bool bVerticalScroll = true;    // if true, draw vertical scrolls

			int docked = Parent.DockedColumns;
			if (docked > acols)
				docked = acols;

			GetVisibleColumns();
            if (iLastVisibleColumn == -1)
            {
                m_Cells = null;
                return false;
            }

			// Ends at the last pixel of the last visible column after scrolling, but is never less
			// than the docked offset; e.g. offset 200, width 100 and ScrollHPos 150 give 149.
			GridWidth = coldist[iLastVisibleColumn] + Parent.Columns[iLastVisibleColumn].Width - Parent.ScrollHPos - 1;
			if (GridWidth < coldist[docked])
				GridWidth = coldist[docked];


            this.m_Rows.Clear();

			// Gathering starts from offset 0 rather than m_y, so the total is client-relative and
			// comparable with m_height.
			int totalHeight = CreateListOfVisibleRows(m_Rows, Parent.Rows, Parent.DockedRows, Parent.TopmostRowIndexInternal, 0, m_height); // also calc totalHeight
			GridHeight = Math.Min(totalHeight, m_height);

            if (totalHeight <= m_height)
                DocumentFitsVertically = true;
            else
			    DocumentFitsVertically = false;

			if (GridHeight < m_height)
				bVerticalScroll = false;

            // Columns are the scrolled range, plus the docked columns, plus one for the row
            // header; e.g. range 3 to 5, 2 docked and row headers give 3+2+1 = 6.
            m_Cells = new Cell[m_Rows.Count, iLastVisibleColumn - iFirstVisibleColumn + 1 + docked + (Parent.RowHeadersVisible ? 1 : 0)];

            int itop = top;
            for (int visibleRowIndex = 0; visibleRowIndex < m_Rows.Count; visibleRowIndex++)
			{
                Row row = m_Rows[visibleRowIndex].Row;

                int rowIndex = m_Rows[visibleRowIndex].Index;

                int cx = left;
                
                // Cells of the active row are flagged selected when FullRowSelect is on or their
                // column is the active column.
                bool selected = Parent.ActiveRowIndex == rowIndex;
                
                // Offset of the first scrolled column minus the scroll position. Each scrolled
                // cell lands at left plus this value plus the widths of the scrolled columns
                // before it, mirrored as gridSize.Width minus that position minus the column width
                // in right-to-left layouts.
                int colOffsetIndex = coldist[iFirstVisibleColumn] - Parent.ScrollHPos;

                int iColumn = 0;
                int columnIndex = 0;

                if (Parent.RowHeadersVisible)
                {
                    // The row header counts as column -1, so the increment below starts the docked
                    // loop at data column 0.
                    columnIndex = -1;

                    bool headerSelected = false;
                    if (selected)
                        headerSelected = Parent.FullRowSelect || (Parent.ActiveColumnIndex == columnIndex);
                    // RightToLeft ok
                    Cell headercell = new RowHeaderCell(Parent, rowIndex, columnIndex, rtl ? gridSize.Width - cx - Parent.RowHeaderWidth : cx, itop, headerSelected);

                    // Whatever the handler leaves in CustomizeArgs.Cell is stored, so it may
                    // replace the header cell.
                    if (Parent.Columns.HeaderColumn.CustomizeCells)
                    {
                        CustomizeArgs.Cell = headercell;
                        Parent.OnCustomizeCell(CustomizeArgs);
                        headercell = CustomizeArgs.Cell;
                    }

                    m_Cells[visibleRowIndex, iColumn] = headercell;
                    iColumn++;
                    columnIndex++;
                    cx += Parent.RowHeaderWidth;
                }

                // Docked columns are laid out in order after the row header. CheckBoxCell is used
                // only for data rows, never for the header row at index -1, and customizable
                // columns pass their cell through the handler, which may replace it.
                for(; columnIndex < docked; columnIndex++)
                {
                    bool columnSelected = false;
                    if (selected)
                        columnSelected = Parent.FullRowSelect || (Parent.ActiveColumnIndex == columnIndex);

                    Cell cell;
                    if (Parent.Columns[columnIndex].CustomizeCells)
                    {
                        if (Parent.Columns[columnIndex].CellEdit == CellEditType.CheckBox && rowIndex >= 0)
                            CustomizeArgs.Cell = new CheckBoxCell(Parent, rowIndex, columnIndex, rtl ? gridSize.Width - cx - Parent.Columns[columnIndex].Width : cx, itop, columnSelected);
                        else
                            CustomizeArgs.Cell = new CustomCell(Parent, rowIndex, columnIndex, rtl ? gridSize.Width - cx - Parent.Columns[columnIndex].Width : cx, itop, columnSelected);
                        Parent.OnCustomizeCell(CustomizeArgs);
                        cell = CustomizeArgs.Cell;
                    }
                    else
                    {
                        if (rowIndex >= 0 && Parent.Columns[columnIndex].CellEdit == CellEditType.CheckBox)
                            cell = new CheckBoxCell(Parent, rowIndex, columnIndex, rtl ? gridSize.Width - cx - Parent.Columns[columnIndex].Width : cx, itop, columnSelected);
                        else
                            cell = new Cell(Parent, rowIndex, columnIndex, rtl ? gridSize.Width - cx - Parent.Columns[columnIndex].Width : cx, itop, columnSelected);
                    }

                    m_Cells[visibleRowIndex, iColumn] = cell;
                    cx += Parent.Columns[columnIndex].Width;
                    iColumn++;
                }

                // cx restarts at left because scrolled positions come from colOffsetIndex, not
                // from the docked widths accumulated above.
                cx = left;
				columnIndex = iFirstVisibleColumn;
				while (columnIndex <= iLastVisibleColumn)
				{
                    bool columnSelected = false;
                    if (selected)
                        columnSelected = Parent.FullRowSelect || (Parent.ActiveColumnIndex == columnIndex);

                    Cell cell;
                    if (Parent.Columns[columnIndex].CustomizeCells)
                    {
                        if (Parent.Columns[columnIndex].CellEdit == CellEditType.CheckBox && rowIndex >= 0)
                            CustomizeArgs.Cell = new CheckBoxCell(Parent, rowIndex, columnIndex, rtl ? gridSize.Width - cx - Parent.Columns[columnIndex].Width - colOffsetIndex : cx + colOffsetIndex, itop, columnSelected);
                        else
                            CustomizeArgs.Cell = new CustomCell(Parent, rowIndex, columnIndex, rtl ? gridSize.Width - cx - Parent.Columns[columnIndex].Width - colOffsetIndex : cx + colOffsetIndex, itop, columnSelected);
                        Parent.OnCustomizeCell(CustomizeArgs);
                        cell = CustomizeArgs.Cell;
                    }
                    else
                    {
                        if (rowIndex >= 0 && Parent.Columns[columnIndex].CellEdit == CellEditType.CheckBox)
                            cell = new CheckBoxCell(Parent, rowIndex, columnIndex, rtl ? gridSize.Width - cx - Parent.Columns[columnIndex].Width - colOffsetIndex : cx + colOffsetIndex, itop, columnSelected);
                        else
                            cell = new Cell(Parent, rowIndex, columnIndex, rtl ? gridSize.Width - cx - Parent.Columns[columnIndex].Width - colOffsetIndex : cx + colOffsetIndex, itop, columnSelected);
                    }

                    m_Cells[visibleRowIndex, iColumn] = cell;
					cx += Parent.Columns[columnIndex].Width;
					    
					columnIndex++;
					iColumn++;
				}

				// Rows stack downward by their heights; the last one may extend below the client
				// area.
				itop += row.Height;
			}
            return bVerticalScroll;
        }
        		
		/// <summary>
		/// Draws feedback for a resize started by BeginResize: a vertical line at the proposed
		/// column edge for delta dx, or a horizontal line at the proposed row edge for dy. The size
		/// is floored at 2 and the line kept inside the client area, matching the limits
		/// FinishResize applies. E.g. width 80 and dx -20 put the line at X+100 left-to-right.
		/// </summary>
		internal void DrawDragDrop(Graphics gr, int dx, int dy)
		{
			if(m_resizex > -1)
			{
				bool rtl = Parent != null && Parent.RightToLeft;
				int x = m_Cells[0, m_resizex].X;
				int width = m_Cells[0, m_resizex].Width + (rtl ? dx : -dx);
				if (width < 2)
				{
					width = 2;
				}
				if (rtl)
				{
					x += m_Cells[0, m_resizex].Width - width;
					if (x <= 0)
					{
						x = 0;
					}
				}
				else
				{
					x += width;
					if (x >= m_width)
					{
						x = m_width - 1;
					}
				}
				gr.DrawLine(SmartGrid.GetPen(Color.Black), x, m_y, x, m_y + m_height);
			}
			else if(m_resizey > -1)
			{
				int y = m_Cells[m_resizey,0].Y;
				int height = m_Cells[m_resizey,0].Height - dy;
				if(height < 2)
				{
					height = 2;
				}
				y += height;
				if(y >= m_height)
				{
					y = m_height - 1;
				}
				gr.DrawLine(SmartGrid.GetPen(Color.Black), m_x, y, m_x + m_width, y);
			}
		}

		/// <summary>
		/// Marks a column drop position: a line at the left X of the screen column showing
		/// columnIndex, or at the far edge of the last screen column when no screen column matches.
		/// </summary>
		internal void DrawDragDropColumn(Graphics gr, int columnIndex)
		{
			if(m_Cells == null || m_Cells.Length < 1)
			{
				return;
			}
			int iColumns = m_Cells.GetLength(1);
			Pen pen = SmartGrid.GetPen(Color.Black);
			pen.Width = 2.0f;

			int i = 0;
			for(; i < iColumns; i++)
			{
				if(m_Cells[0, i].ColumnIndex == columnIndex)
				{
					gr.DrawLine(SmartGrid.GetPen(Color.Black), m_Cells[0, i].X, m_y, m_Cells[0, i].X, m_y + m_height);
					break;
				}
			}
			if(i == iColumns)
			{
				gr.DrawLine(SmartGrid.GetPen(Color.Black), m_Cells[0, i-1].X + m_Cells[0, i-1].Width, m_y, m_Cells[0, i-1].X + m_Cells[0, i-1].Width, m_y + m_height);
			}
			pen.Width = 1.0f;
		}

		/// <summary>
		/// Starts a resize when the point lies within the sensitivity of a column edge in the
		/// header row, or of a row's bottom edge in the row-header column. Columns are scanned left
		/// to right and rows bottom up, so the first match in that order wins. Returns false
		/// without touching the resize state otherwise.
		/// </summary>
		internal bool BeginResize(int xs, int ys)
		{
			if(m_Cells == null || m_Cells.Length < 1)
			{
				return false;
			}
			bool rtl = Parent != null && Parent.RightToLeft;
			int xsensitivity = Parent == null ? (int)(2*SmartGrid.ScaleFactor.Width) : Parent.ColumnResizeSensitivity;
			int ysensitivity = Parent == null ? (int)(2*SmartGrid.ScaleFactor.Height) : Parent.ColumnResizeSensitivity;

			if(Parent.ColumnHeadersVisible && ys < m_Cells[0, 0].Height)
			{
				for(int i=0; i < m_Cells.GetLength(1); i++)
				{
					// E.g. a right edge at 120 with sensitivity 3 accepts xs from 117 to 123;
					// right-to-left layouts test X instead.
					if(m_Cells[0, i].X + (rtl ? 0 : m_Cells[0, i].Width) - xsensitivity <= xs)
					{
						if(m_Cells[0, i].X + (rtl ? 0 : m_Cells[0, i].Width) + xsensitivity >= xs)
						{
							m_resizex = i;
							m_resizey = -1;
							return true;
						}
					}
				}
			}
			else if(Parent.RowHeadersVisible && xs < m_Cells[0, 0].Width)
			{
				for(int i=m_Rows.Count-1; i >= 0 ; i--)
				{
					if(m_Cells[i, 0].Y + m_Cells[i, 0].Height - ysensitivity <= ys)
					{
						if(m_Cells[i, 0].Y + m_Cells[i, 0].Height + ysensitivity >= ys)
						{
							m_resizex = -1;
							m_resizey = i;
							return true;
						}
					}
				}
			}
			return false;
		}

		/// <summary>
		/// Applies the resize. A column's new width goes to Column.Width, and a row's new height
		/// goes through Rows.SetHeight. Both are floored at 2 and trimmed to keep the edge inside
		/// the client area. The resize state is cleared and true returned in every case.
		/// </summary>
		internal bool FinishResize(int dx, int dy)
		{
			if(m_Cells == null)
			{
				return true;
			}
			if(m_resizex > -1 && m_resizex < m_Cells.GetLength(1))
			{
				bool rtl = Parent != null && Parent.RightToLeft;
				int x = m_Cells[0, m_resizex].X;
				int width = m_Cells[0, m_resizex].Width + (rtl ? dx : -dx);
				if (width < 2)
				{
					width = 2;
				}
				if (rtl)
				{
					if (x + m_Cells[0, m_resizex].Width - width <= 0)
					{
						width = x + m_Cells[0, m_resizex].Width;
					}
				}
				else if (x + width >= m_width)
				{
					// E.g. X 400, m_width 450 and a requested 80 trim the width to 50.
					width = m_width - x;
				}
				m_Cells[0, m_resizex].Column.Width = width;
			}
			else if(m_resizey > -1 && m_resizey < m_Cells.GetLength(0))
			{
				int y = m_Cells[m_resizey,0].Y;
				int height = m_Cells[m_resizey,0].Height - dy;
				if (height < 2)
				{
					height = 2;
				}
				if (y + height >= m_height)
				{
					// Trimmed to stay one pixel above the bottom: y 300, m_height 350 and a
					// requested 80 give 49.
					height = m_height - y - 1;
				}
				Row r = m_Cells[m_resizey, 0].Row;
				// The row's position in Rows is found by object, since the screen index differs
				// from the data index.
				this.Parent.Rows.SetHeight(Parent.Rows.IndexOf(r), height);
			}

			m_resizex = -1;
			m_resizey = -1;
			return true;
		}

        /// <summary>
        /// Returns the cell at point coordinates or null
        /// </summary>
        public Cell GetCellAtPoint(int x, int y)
		{
			// Hit-tests in client coordinates. Points past GridWidth (measured from the right when
			// right-to-left) or below GridHeight give null. The row is the lowest screen row whose
			// top is at or above y, falling back to row 0, and the column is the first cell in
			// that row spanning x.
			int row = 0;
			int column = 0;
			int columnsCount = 0;

			if(this.m_Cells == null)
			{
				return null;
			}

			bool rtl = Parent != null ? Parent.RightToLeft : false;
			if((rtl ? m_width - x : x) >= GridWidth || y >= GridHeight)
			{
				return null;
			}

			columnsCount = m_Cells.GetLength(1);

            row = m_Rows.Count - 1;
			for(;row > 0; row--)
			{
				if(m_Cells[row, 0].Y <= y)
				{
					break;
				}
			}
            column = 0;
			for(; column < columnsCount; column++)
			{
				int tempx = m_Cells[row, column].X;
				int tempwidth = m_Cells[row, column].Width;
				if(tempx <= x && tempx + tempwidth > x)
				{
					return m_Cells[row, column];
				}
			}
			return null;
		}

		/// <summary>
		/// Access cells by their actual indexes (not on screen indexes)
		/// </summary>
		public virtual Cell this[int iRow, int iColumn]
		{
			// Returns the live on-screen cell when the grid is not dirty and both indexes are in
			// view. Otherwise it returns a new Cell for the data indexes, which is not stored in
			// m_Cells, so changes to it do not reach the displayed cells.
			get
			{ 
				if (!Parent.Dirty)
				{
					int ixRow = RowToDisplay(iRow);
					int ixColumn = ColumnToDisplay(iColumn);
					if (ixRow >= 0 && ixColumn >= 0)
					{
						return m_Cells[ixRow, ixColumn];
					}
				}
				return new Cell(Parent, iRow, iColumn);
			}
		}

		/// <summary>
		/// Data index of the first scrolled row, found past the header and docked rows; -1 with no
		/// cells or when only header and docked rows are on screen.
		/// </summary>
		internal int FirstVisibleRowIndex
		{
			get 
			{
				if (m_Cells == null)
				{
					return -1;
				}
				else
				{
					int ix = Parent.DockedRows;
					if (Parent.ColumnHeadersVisible)
					{
						ix += 1;
					}
					if (ix < m_Cells.GetLength(0))
					{
						return m_Cells[ix, 0].RowIndex;
					}
					else
					{
						return -1;
					}
				}
			}
		}

		/// <summary>
		/// Data index of the bottom screen row. When the horizontal scrollbar is visible, it steps
		/// up from the last row while the tracked position lies below the scrollbar top,
		/// subtracting row heights as it goes. Any exception yields -1.
		/// </summary>
		internal int LastVisibleRowIndex
		{
			get
			{
				try
				{
					if (m_Cells == null)
					{
						return -1;
					}
					else
					{
						if (m_Cells.GetLength(0) > 0)
						{
							int n = m_Cells.GetLength(0) - 1;
							Cell cell;
							if (Parent != null && Parent.ScrollHVisible)
							{
								cell = m_Cells[n, 0];
								int ypos = cell.Y;
								int top = Parent.Height - Parent.ScrollHeight;

								while (ypos > top && n > 0)
								{
									n--;
									cell = m_Cells[n, 0];
									ypos = ypos - cell.Height;
								}
							}
							else
							{
								cell = m_Cells[n, 0];
							}

							return cell.RowIndex;
						}
						else
						{
							return -1;
						}
					}
				}
				catch
				{
					return - 1;
				}
			}
		}

		/// <summary>
		/// Direct access by screen indexes, x the screen row and y the screen column; the caller
		/// must ensure cells exist and the indexes are in range.
		/// </summary>
		internal Cell GetCell(int x, int y)
		{
			return m_Cells[x, y];
		}

		/// <summary>
		/// Moves the selection flag in place without rebuilding cells. It clears Selected on the
		/// old cell (the whole row under FullRowSelect), calls SetActiveCellInternal, then sets
		/// Selected on the new cell. Parameters are data indexes, and positions not on screen are
		/// skipped. Pending edits are validated first when the grid is dirty.
		/// </summary>
		internal void ChangeActiveCell(int ixOldRow, int ixOldColumn, int ixNewRow, int ixNewColumn)
		{
			if (Parent.Dirty)
			{
				Parent.Validate();
			}
			else if (Parent.Dirty)
			{
				// if we can't validate, we better do nothing
				return;
			}

			if (Parent.FullRowSelect)
			{
				ixOldRow = RowToDisplay(ixOldRow);
				if (ixOldRow >= 0)
				{
					for (int i = m_Cells.GetLength(1) - 1; i >= 0; i--)
					{
						m_Cells[ixOldRow, i].Selected = false;
					}
				}
				Parent.SetActiveCellInternal(ixNewRow, ixNewColumn);

				ixNewRow = RowToDisplay(ixNewRow);
				if (ixNewRow >= 0)
				{
					for (int i = m_Cells.GetLength(1) - 1; i >= 0; i--)
					{
						m_Cells[ixNewRow, i].Selected = true;
					}
				}
			}
			else
			{
				ixOldRow = RowToDisplay(ixOldRow);
				ixOldColumn = ColumnToDisplay(ixOldColumn);
				if (ixOldRow >= 0 && ixOldColumn >= 0)
				{
					m_Cells[ixOldRow, ixOldColumn].Selected = false;
				}
				Parent.SetActiveCellInternal(ixNewRow, ixNewColumn);

				ixNewRow = RowToDisplay(ixNewRow);
				ixNewColumn = ColumnToDisplay(ixNewColumn);
				if (ixNewRow >= 0 && ixNewColumn >= 0)
				{
					m_Cells[ixNewRow, ixNewColumn].Selected = true;
				}
			}
		}
    }
}
