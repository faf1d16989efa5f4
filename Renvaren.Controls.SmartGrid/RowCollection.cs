using System;
using System.Collections;

namespace Renvaren.Controls.SmartGrid
{
	/// <summary>
	/// Collection class that contains <see cref="Renvaren.Controls.SmartGrid.Row">Row</see> objects.
	/// </summary>
	public class RowCollection : CollectionBase
	{
        internal SmartGrid Parent;

		private Row m_HeaderRow;

		/// <summary>
		/// Must equal the number of rows with Height &gt; 0, because GetVisibleRowsUpTo relies on
		/// it.
		/// </summary>
		private int m_nVisibleCount = 0;//count of shown rows (height > 0)

		internal bool m_resetVScrollBar = true; //if clearing collection it resets scroll bar at zero position

		/// <summary>
		/// Initializes a new instance of the <see cref="RowCollection"/> class with the specified <paramref name="parent"/>.
		/// </summary>
		/// <param name="parent">The <see cref="SmartGrid"/> that owns this <see cref="RowCollection"/>.</param>
		internal RowCollection(SmartGrid parent)
		{
			this.Parent = parent;
			// The header row is kept outside the list, so it never counts in Count.
			m_HeaderRow = new Row(parent.Columns);
			m_HeaderRow.Height = 20;
            m_nVisibleCount = 0;
        }

		/// <summary>
		/// Gets the row object that is used to display the header row in the SmartGrid. 
		/// </summary>
		[System.ComponentModel.Browsable(false)]
		public Row HeaderRow
		{
			get
			{
				return m_HeaderRow;
			}
		}

		/// <summary>
		/// Finds the next visible row after specified <paramref name="nIndex"/>.
		/// </summary>
		/// <param name="nIndex">Specified the row in relation to which the visible row will be searched.</param>
		/// <param name="expectedRows">The maximum number of visible rows to expect. If negative the count of rows in the collection is used.</param>
		/// <returns>Index of the first visible row following the <paramref name="nIndex">specified row</paramref>. Returns -1 if there is no visible rows after the specified row.</returns>
		internal int GetNextVisibleRowIndex(int nIndex, int expectedRows)
		{
			// search next row
			++nIndex;
			// The loop is bounded by Count, but the result must be below maxIndex. Example: with
			// expectedRows 5, a next visible row at 7 gives -1.
			int maxIndex = expectedRows < 0 ? this.Count : expectedRows;
			while (nIndex < this.Count && this[nIndex].Height <= 0)
			{
				++nIndex;
			}

			if (nIndex < maxIndex)
			{
				return nIndex;
			}

			return -1;
		}
		
		/// <summary>
		/// Finds the first visible row before an row with the specified index.
		/// </summary>
		/// <param name="nIndex">Index of the row before which the visible row will be searched.</param>
		/// <returns>Index of the first visible row before the row with the <paramref name="nIndex">specified index</paramref>. Returns -1 if there is no visible rows before the specified row. If the row with the <paramref name="nIndex">specified index</paramref> is visible, its index will be retuned.</returns>
		internal int GetPreviousVisibleRowIndex(int nIndex)
		{
			// Index 0 returns 0 whenever the collection is not empty, whatever its height.
			// Otherwise the search starts at nIndex - 1.
			if (nIndex == 0 && this.Count > 0) return 0;

			while (nIndex > 0)
			{
				--nIndex;
				if (this[nIndex].Height > 0)
				{
					return nIndex;
				}
			}

			return -1; // return invalid value;
		}

		/// <summary>
		/// Find the last fully visible row index. If row is higher than available height, the previous row is returned, the return value need not be visible.
		/// </summary>
		/// <param name="height">The overall height from bottom where is the last visible row.</param>
		/// <returns>The last fully visible row.</returns>
		internal int GetLastAvailableVisibleRowIndex(int height)
		{
			int row = 0;
			int rowsC = Count;
			for (int i = rowsC - 1; i >= 0; --i)
			{
				int rheight = this[i].Height;
				height -= rheight;
				// The heights are subtracted from the bottom row upwards. Example: heights 20, 20,
				// 20 with height 50 leave 30 after row 2 and 10 after row 1, so row 1 is returned.
				// 0 is returned when no row meets the test.
				if (rheight > 0 && rheight > height)
				{
					row = i;
					break;
				}
			}
			return row;
		}

		/// <summary>
		/// Determines whether the specified row is a docked row.
		/// </summary>
		/// <param name="nIndex">The index of the row to be checked.</param>
		/// <returns>true if the row index is a docked row; false otherwise.</returns>
		internal bool IsDockedRow(int nIndex)
		{
            // A row is docked while the visible rows up to and including it number no more than
            // DockedRows. Hidden rows ahead of the first visible row therefore count as docked
            // too. Example: with DockedRows 2 and row 0 hidden, rows 0 to 2 are docked.
            return nIndex >= 0 && nIndex < Count && GetVisibleRowsUpTo(nIndex + 1) <= Parent.DockedRows;
		}

		internal void Reset()
		{
			int i = 0;
            while (i < this.Count)
            {
                ((Row)InnerList[i++]).Reset();
            }
		}
		
		/// <summary>
		/// Sets height of the row with the specified index. 
		/// </summary>
		/// <param name="index">The index of the row whose height is to be set.</param>
		/// <param name="height">The height of the row.</param>
		public void SetHeight(int index, int height)
		{
			Row row;
			// Index -1 refers to the header row only while column headers are shown.
			if (index == -1 && Parent.ColumnHeadersVisible)
				row = Parent.Rows.HeaderRow;
			else
				row = InnerList[index] as Row;

			// Only a change to exactly 0 counts as hiding, and only a change from exactly 0 counts
			// as showing.
			if (row.Height > 0 && height == 0) // if hiding the row, update topmostIndex
			{
				if (row != m_HeaderRow)
					--m_nVisibleCount;
				if (Parent.TopmostRowIndexInternal == index)
				{
                    Parent.TopmostRowIndexInternal = GetNextVisibleRowIndex(index, -1);
				}
				else if(IsDockedRow(index))
				{
                    Parent.TopmostRowIndexInternal = GetNextVisibleRowIndex(Parent.TopmostRowIndexInternal, -1);
				}

				// A hidden row cannot stay active.
				if (Parent.ActiveRowIndex == index)
				{
					Parent.ActiveRowIndex = -1;
				}
			}
			else if (row.Height == 0 && height > 0) // if showing the row update numVisible
			{
				if (row != m_HeaderRow)
					++m_nVisibleCount;
			}

			int oldHeight = row.Height;
			row.Height = height;

            // The new height is assigned first so that this backwards search from the topmost row
            // can stop on the row just shown. That row becomes the top row when it lies above it,
            // or another visible row in between does.
            if (oldHeight == 0 && height > 0 && Parent.TopmostRowIndexInternal > index)
            {
                Parent.TopmostRowIndexInternal = GetPreviousVisibleRowIndex(Parent.TopmostRowIndexInternal);
            }

			Parent.OnRowResize(new RowResizeEventArgs(row, oldHeight));
			Parent.OnRowsChanged(index, ChangeType.Other);
        }

		/// <summary>
		/// Sets height of all rows the collection. 
		/// </summary>
		/// <param name="height">The row height.</param>
		public void SetHeight(int height)
		{
			foreach (Row row in InnerList)
				row.Height = height;
			// A negative height matches neither branch, so the count stays unchanged.
			if(height == 0)
			{
				m_nVisibleCount = 0;
				Parent.TopmostRowIndexInternal = -1;
			}

			// If every row is already counted as visible, the top row is left as it is. Otherwise
			// it restarts just after the docked rows, or -1 when those are all the rows there are.
			if(m_nVisibleCount < this.Count && height > 0)
			{
				m_nVisibleCount = this.Count;
				Parent.TopmostRowIndexInternal = Parent.DockedRows;
				if (Parent.TopmostRowIndexInternal >= this.Count)
				{
					Parent.TopmostRowIndexInternal = -1;
				}
			}
			Parent.OnRowsChanged(0, ChangeType.Other);
		}

		/// <summary>
		/// Adds the specified row to the collection.
		/// </summary>
		/// <param name="row">The row to add.</param>
		/// <returns>The position at which row was inserted.</returns>
		public int Add(Row row)
		{
			return List.Add(row);
		}

		/// <summary>
		/// Removes the specified row from the collection.
		/// </summary>
		/// <param name="row">The row to remove.</param>
		public void Remove(Row row)
		{
			List.Remove(row);
		}

		/// <summary>
		/// Returns the <see cref="Row">Row</see> at the specified location.
		/// </summary>
		/// <value>The row at the specified location.</value>
		public Row this[int index]
		{
			get
			{
				if (index < 0)
				{
					return m_HeaderRow;
				}
				// Out-of-range indexes give null and negative ones give the header row, never an
				// exception.
				if (index >= this.InnerList.Count)
				{
					return null;
				}
				return (Row)InnerList[index];
			}
			set { List[index] = value; }
		}

		/// <summary>
		/// Gets the index of the specified <paramref name="row"/>.
		/// </summary>
		/// <param name="row">The row whose index is to be determined.</param>
		/// <returns>Index of the <paramref name="row"/>.</returns>
		public int IndexOf(Row row)
		{
			return InnerList.IndexOf(row);
		}

		/// <summary>
		/// Inserts an element into the collection at the specified index.
		/// </summary>
		/// <param name="index">Index at which the value is inserted.</param>
		/// <param name="row">Row to insert.</param>
        public void Insert(int index, Row row)
		{
			List.Insert(index, row);
		}

        internal void SetParent(SmartGrid parent) {
            this.Parent = parent;
        }

		/// <summary>
		/// Clears the Rows collection.
		/// </summary>
		protected override void OnClearComplete()
		{
			base.OnClearComplete();

            if (Parent != null)
            {
                Parent.TopmostRowIndexInternal = -1;
            }
			m_nVisibleCount = 0;
			
			if(Parent != null)
			{
				// The scroll position is kept when m_resetVScrollBar is false.
				if(m_resetVScrollBar)
					Parent.ScrollVPos = 0;
				Parent.OnRowsChanged(-1, ChangeType.Clear);
				Parent.ResetCache(0);
				Parent.UpdateAutoRows(AutoSizeRowMode.NotSet, AutoSizeRowMode.NotSet);
			}
		}

		/// <summary>
		/// Gets the number of available rows up to specified <paramref name="index">index</paramref>.
		/// </summary>
		/// <param name="index">The index (exclusive) to return the number of rows up to.</param>
		/// <returns>The number of available rows up to specified <paramref name="index">index</paramref>.</returns>
		internal int GetVisibleRowsUpTo(int index)
		{
			// This shortcut depends on m_nVisibleCount being accurate. When every row is visible
			// it returns index unchanged, even past Count.
			if (VisibleCount == this.Count) return index;

			int numAvailableRows = 0;
			for (int i = 0; i < this.Count && i < index; ++i)
			{
				if (this[i].Height > 0)
				{
					++numAvailableRows;
				}
			}
			return numAvailableRows;
		}

        internal int GetVisibleRowsUpFrom(int index) {
            int numAvailableRows = 0;

            for (int i = index + 1; i < this.Count; ++i) {
                if (this[i].Height > 0) {
                    ++numAvailableRows;
                }
            }
            return numAvailableRows;
        }		
		/// <summary>
		/// Inserts a row into the collection
		/// </summary>
		/// <param name="index">Index of row.</param>
		/// <param name="value">Row to insert.</param>
		protected override void OnInsertComplete(int index, object value)
		{
			// In design mode the default row height is applied before the row is counted as
			// visible.
			if (Parent.Site != null && Parent.Site.DesignMode)
				this[index].Height = Parent.RowHeight;


			base.OnInsertComplete (index, value);

			Row row = value as Row;
			if(row != null)
			{
				if (row.Height > 0)
				{
					++m_nVisibleCount;
				}

				if (row.AutoSizeRowMode == AutoSizeRowMode.AllCells)
				{
					Parent.UpdateAutoRows(AutoSizeRowMode.None, AutoSizeRowMode.AllCells);
				}
			}

            // The first visible, non-docked row inserted becomes the top row.
            if (Parent.TopmostRowIndexInternal == -1 && (value as Row).Height > 0 && !IsDockedRow(index)) // set top row at first index
            {
                Parent.TopmostRowIndexInternal = index;
            }

			// A hidden row inserted at or before the top row shifts it by one, so the index still
			// points at the same row.
			if(index <= Parent.TopmostRowIndexInternal && (value as Row).Height <= 0)
			{
				++Parent.TopmostRowIndexInternal;
			}
			
			// A topmost index of -1 reads the header row here, and an index past the end reads
			// null.
			Row row2 = this[Parent.TopmostRowIndexInternal];
			if (row2 != null && row2.Height <= 0)
			{
				Parent.TopmostRowIndexInternal = GetPreviousVisibleRowIndex(Parent.TopmostRowIndexInternal);
			}

			Parent.OnRowsChanged(index, ChangeType.Insert);

		}

		/// <summary>
		/// Removes a row from the collection.
		/// </summary>
		/// <param name="index">Index of element removed.</param>
		/// <param name="value">Element removed.</param>
		protected override void OnRemoveComplete(int index, object value)
		{
			base.OnRemoveComplete (index, value);

			Row row = value as Row;
			if (row != null)
			{
				if (row.Height > 0)
				{
					--m_nVisibleCount;
				}

				if (row.AutoSizeRowMode == AutoSizeRowMode.AllCells)
				{
					Parent.UpdateAutoRows(AutoSizeRowMode.AllCells, AutoSizeRowMode.None);
				}

                if (IsDockedRow(index) && row.Height <= 0) 
                {
                    Parent.TopmostRowIndexInternal = GetPreviousVisibleRowIndex(Parent.TopmostRowIndexInternal);
                }
			}

			int temp = Parent.TopmostRowIndexInternal;
			// When the top row itself is removed, the previous visible row takes its place, or -1
			// if that row is docked. Removing row 0 leaves 0, which now names the row that moved
			// up.
			if(index == temp && index > 0)
			{
				temp = GetPreviousVisibleRowIndex(temp);
				if (IsDockedRow(temp))
				{
					temp = -1;
				}
				Parent.TopmostRowIndexInternal = temp;
			}
			
			Parent.OnRowsChanged(index, ChangeType.Remove);
		}
		
		/// <summary>
		/// Sets the specified element.
		/// </summary>
		/// <param name="index">The index of value to set.</param>
		/// <param name="oldValue">The old value.</param>
		/// <param name="newValue">The new value.</param>
		protected override void OnSetComplete(int index, object oldValue, object newValue)
		{
			base.OnSetComplete (index, oldValue, newValue);

			// Only the visible count changes here, and the top row index is kept.
			if ((oldValue as Row).Height > 0 && (newValue as Row).Height <= 0)
			{
				--m_nVisibleCount;
			}
			else if ((oldValue as Row).Height <= 0 && (newValue as Row).Height > 0)
			{
				++m_nVisibleCount;
			}
			
			Parent.OnRowsChanged(index, ChangeType.Other);
		}	
		
		/// <summary>
		/// Rescale rows and first row height.
		/// </summary>
		/// <param name="scaleFactor">The scale ratio.</param>
		internal void Scale(float scaleFactor)
		{
			foreach (Row row in InnerList)
			{
				// The cast truncates. Example: 15 * 1.5 = 22.5 gives 22.
				row.Height = (int)(row.Height * scaleFactor);
			}
			m_HeaderRow.Height = (int)(m_HeaderRow.Height * scaleFactor);
			Parent.UpdateLayout();
		}

		internal int VisibleCount
		{
			get
			{
				return m_nVisibleCount;
			}
		}
	}
}
