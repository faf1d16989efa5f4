/*
 * Holds the grid's columns in a CollectionBase list, plus a separate header column that is reached
 * through any negative index. It also keeps an array of running column edges. Inserting, removing
 * or clearing columns goes through the CollectionBase hooks. These hooks set or clear each
 * column's Parent, take down the column's edit controls, rebuild the edge array and raise the
 * grid's OnColumnsChanged. Scale resizes every column and the header, then asks the grid to lay
 * itself out again.
 */
using System;
using System.Collections;
using System.Windows.Forms;

namespace Renvaren.Controls.SmartGrid
{
    /// <summary>
    /// Collection of columns. The line added to the inner list must implement the <see cref="Column"/> class.
    /// </summary>
    public class ColumnCollection : CollectionBase, IDisposable
    {
        private SmartGrid Parent;
        private Column m_HeaderColumn;
        /// <summary>
        /// Running sums of widths, one entry longer than the column count. Entry i is the left edge
        /// of column i, entry 0 is the header width (or 0 when row headers are hidden), and the
        /// last entry is the total width.
        /// </summary>
        internal int[] m_ColumnDistances;

        /// <summary>
        /// Example: header visible with width 40 and columns of width 100 and 50 gives {40, 140,
        /// 190}.
        /// </summary>
        internal void UpdateColumnDistances()
        {
            m_ColumnDistances = new int[Parent.Columns.Count + 1];
            if (Parent.RowHeadersVisible)
                m_ColumnDistances[0] = m_HeaderColumn.Width;
            else
                m_ColumnDistances[0] = 0;

            for (int i = 1; i <= this.Count; i++)
                m_ColumnDistances[i] = m_ColumnDistances[i - 1] + this[i - 1].Width;
        }

        /// <summary>
        /// Parent is assigned first because RowHeadersVisible is read from it to seed the edge
        /// array. The array holds one entry because the list starts empty.
        /// </summary>
        internal ColumnCollection(SmartGrid parent)
        {
            Parent = parent;
            m_HeaderColumn = new Column(ColumnType.Row, "", "");
            m_HeaderColumn.SetAlignment(Alignment.Default);

            if (Parent.RowHeadersVisible)
                m_ColumnDistances = new int[] {m_HeaderColumn.Width};
            else
                m_ColumnDistances = new int[] {0};

            // The header column is never in InnerList, so the insert hook never sets its Parent;
            // it is set here instead.
            m_HeaderColumn.Parent = parent;
        }

        #region IDisposable Members

        /// <exclude/>
        public void Dispose()
        {
            // The header column is disposed and dropped first, then each listed column.
            if (m_HeaderColumn != null)
                m_HeaderColumn.Dispose();
            m_HeaderColumn = null;
            foreach (Column col in this)
                col.Dispose();
            Parent = null;
        }

        #endregion

        /// <summary>
        /// Gets the header column. 
        /// </summary>
        /// <include file='doc.xml' path='doc/HeaderColumn/Property[@name="get"]/*' />
        [System.ComponentModel.Browsable(false)]
        public Column HeaderColumn
        {
            get { return m_HeaderColumn; }
        }

        /// <summary>
        /// Gets a column's zero-based index in the <see cref="ColumnCollection"/>.
        /// </summary>
        /// <include file='doc.xml' path='doc/IndexOf/Method[(@name="" or not(@name)) and count(Param)=1]/*' />   
        public int IndexOf(Column column)
        {
            return InnerList.IndexOf(column);
        }

        /// <summary>
        /// Removes a Column from the SmartGrid.
        /// </summary>
        /// <include file='doc.xml' path='doc/Remove/Method[(@name="" or not(@name)) and count(Param)=1]/*' />   
        public void Remove(Column column)
        {
            List.Remove(column);
        }

        /// <summary>
        /// Adds a column into the SmartGrid.
        /// </summary>
        /// <include file='doc.xml' path='doc/Add/Method[(@name="" or not(@name)) and count(Param)=1]/*' />   
        public int Add(Column column)
        {
            return List.Add(column);
        }

        /// <summary>
        /// Inserts a column into the SmartGrid.
        /// </summary>
        /// <include file='doc.xml' path='doc/Insert/Method[(@name="" or not(@name)) and count(Param)=2]/*' />   
        public void Insert(int index, Column column)
        {
            List.Insert(index, column);
        }

        /// <summary>
        /// Gets the column at the specified index.
        /// </summary>
        /// <include file='doc.xml' path='doc/ColumnColumnIndex/Indexer/*' />   
        public Column this[int index]
        {
            get
            {
                // Every negative index, not only -1, maps to the header column. An index at or
                // past Count throws from the inner ArrayList.
                if (index < 0) //row index column
                    return m_HeaderColumn;
                else
                    return (Column) InnerList[index];
            }
        }

        /// <summary>
        /// Gets the column with the specified name.
        /// </summary>
        /// <include file='doc.xml' path='doc/ColumnColumnName/Indexer/*' />   
        public Column this[string name]
        {
            get
            {
                Column col = null;
                // Linear search by exact name that returns the first match, or null when no column
                // has that name.
                for (int i = 0; i < Count; i++)
                {
                    col = (Column) InnerList[i];
                    if (col.Name == name)
                        return col;
                }
                return null;
            }
        }

        /// <exclude/>
        protected override void OnInsertComplete(int index, object value)
        {
            // Parent and the edge array are updated before the event, so handlers see the new
            // column already placed.
            base.OnInsertComplete(index, value);
            ((Column) value).Parent = Parent;
            UpdateColumnDistances();
            Parent.OnColumnsChanged(new ColumnsChangedEventArgs((Column) value, index, ChangeType.Insert));
        }

        /// <exclude/>
        protected override void OnSetComplete(int index, object oldValue, object newValue)
        {
            base.OnSetComplete(index, oldValue, newValue);
            ((Column) oldValue).Parent = null;
            ((Column) newValue).Parent = Parent;
            Parent.OnColumnsChanged(new ColumnsChangedEventArgs((Column) newValue, index, ChangeType.Other));
        }


        /// <summary>
        /// Takes the column's custom editor and the grid's editing text box off the grid. The text
        /// box is removed only when this column edits with a TextBox. Parent is cleared even when
        /// the grid is already gone.
        /// </summary>
        private void CancelControl(Column c)
        {
            if (c != null)
            {
                if (Parent != null)
                {
                    SmartGrid parent = Parent;
                    Control ctrl = c.CellEditCustomControl;
                    if (ctrl != null)
                    {
                        ctrl.Hide();
                        parent.Controls.Remove(ctrl);
                    }
                    if (c.CellEdit == CellEditType.TextBox)
                    {
                        if (parent.EditingTextBox != null)
                        {
                            parent.Controls.Remove(parent.EditingTextBox);
                            parent.DeleteEditingTextBox();
                        }
                    }
                }
                c.Parent = null;
            }
        }

        /// <exclude/>
        protected override void OnRemove(int index, object value)
        {
            // Runs before the base removal, so the editors are taken down while the column is
            // still in the list.
            CancelControl(value as Column);
            base.OnRemove(index, value);
        }

        /// <exclude/>
        protected override void OnRemoveComplete(int index, object value)
        {
            // The event fires before the edge array is rebuilt, so handlers still see the old
            // edges here.
            base.OnRemoveComplete(index, value);
            Parent.OnColumnsChanged(new ColumnsChangedEventArgs((Column) value, index, ChangeType.Remove));

            UpdateColumnDistances();
        }

        /// <exclude/>
        protected override void OnClear()
        {
            // Each column's editors are taken down before the list is emptied.
            foreach (Column c in this.InnerList)
                CancelControl(c);
            base.OnClear();
        }

        /// <exclude/>
        protected override void OnClearComplete()
        {
            base.OnClearComplete();
            // Parent is null after Dispose, and then the rebuild and the event are skipped.
            if (Parent != null)
            {
                UpdateColumnDistances();
                Parent.OnColumnsChanged(new ColumnsChangedEventArgs(null, -1, ChangeType.Clear));
            }
        }

        internal void Scale(float scaleFactor)
        {
            foreach (Column col in InnerList)
            {
                // The minimum width is scaled before the width, and the int casts truncate.
                // Example: width 75 at factor 1.5 becomes 112, not 113.
                col.MinimumWidth = (int) (col.MinimumWidth*scaleFactor);
                col.Width = (int) (col.Width*scaleFactor);
            }
            m_HeaderColumn.Width = (int) (m_HeaderColumn.Width*scaleFactor);
            Parent.UpdateLayout();
        }
    }
}
