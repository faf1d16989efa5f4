/*
 * Represents one grid row whose cells come from a data object: an IList of cells, an arbitrary
 * object read through property descriptors, or a ColumnCollection when the row is the header. A
 * row built from a CurrencyManager starts with no data. It fetches its item on first use by its
 * position in the owning RowCollection and caches it until Reset. Cells are reached by position,
 * by property name or by Column. Cell writes, height changes and auto-size mode changes are
 * reported to the parent of the owning collection, and GetPreferredHeight measures the formatted
 * cell text to size the row.
 */
namespace Renvaren.Controls.SmartGrid
{
	using System;
	using System.Collections;
	using System.Windows.Forms;
    using System.Drawing;
    using System.Globalization;
	using System.ComponentModel;
	
	/// <summary>
	/// Summary description for Row.
	/// </summary>
	[ TypeConverter( typeof( Renvaren.Controls.SmartGrid.Design.RowConverter ) ) ]
	public class Row
	{
        /// <summary>
        /// Creates a row bound to the specified data object.
        /// </summary>
        public static Row BindTo( object data )
        {
            // The row has no mapping, so named cell access goes through the data object's own
            // properties.
            return new Row( SmartGrid.DefaultRowHeight, data, null );
        }
        
        #region Constructors

        /// <summary>
		/// Default constructor uses the default row height.
		/// </summary>
		public Row() : this( (IList)null )
		{
		}
		
		public Row( int height, IList list ) : this( height, list, null )
		{
		}

		/// <summary>
		/// Initializes a new instance of <see cref="Row"/>.
		/// </summary>
		/// <param name="height"></param>
		/// <param name="data"></param>
		/// <param name="map"></param>
		/// <remarks>
		/// Data parameter can be <b>IList</b>, <b>object</b>
        /// or <b>ColumnCollection</b>.</remarks>
        internal Row( int height, object data, Mapping map )
		{
			// A row built this way has no collection or manager, so height changes and cell writes
			// notify no parent, and Data is never fetched from a list.
			m_height = height;
			m_data = data;
            m_map = map;
			m_manager = null;
		    m_rowCollection = null;
		}
		
		/// <summary>
		/// Data starts as null and is filled on first access from the manager's list, using this
		/// row's index in the collection.
		/// </summary>
		internal Row( int height, CurrencyManager manager, RowCollection collection, Mapping map )
		{
			m_height = height;
			m_data = null;
            m_map = map;
			m_manager = manager;
		    m_rowCollection = collection;
		}

		/// <summary>
		/// Creates count empty cells backed by an object array; for example, count 3 gives three
		/// null cells that can be reached as this[0] to this[2].
		/// </summary>
		public Row( int count ) : this( SmartGrid.DefaultRowHeight, new object[ count ], null )
		{
		}

		public Row( IList list ) : this( SmartGrid.DefaultRowHeight, list, null )
		{
		}

		public Row( IList list, Mapping map ) : this( SmartGrid.DefaultRowHeight, list, map )
		{
		}

        /// <summary>
        /// The cell array is sized by map.FieldCount, so map must not be null.
        /// </summary>
        public Row( Mapping map)
            : this(SmartGrid.DefaultRowHeight, new object[map.FieldCount], map)
        {
        }

        #endregion

        #region Properties

        /// <summary>
        /// Returns boundings data of this row.
        /// </summary>
        [DesignerSerializationVisibility( DesignerSerializationVisibility.Hidden )]
        [Browsable( false )]
        public object Data
        {
            get
            {
                // Fetches only when nothing is cached; once found, the item stays in m_data, and
                // later list changes are not seen until Reset clears it.
                if ( m_data == null && m_manager != null && m_rowCollection != null)
                {
                    int index = m_rowCollection.IndexOf( this );
                    // If the row's index is past the end of the list, Data stays null and the
                    // lookup is tried again on the next access.
                    if ( index < m_manager.List.Count )
                    {
                        m_data = m_manager.List[index];
                    }
                }
                return m_data;
            }
        }

        /// <summary>
        /// Returns or sets header data.
        /// </summary>
        [Browsable(false)]
        [DesignerSerializationVisibility( DesignerSerializationVisibility.Hidden )]
        public object HeaderData
        {
            get
            {
                // A header row keeps its header data in the header column's HeaderText; other rows
                // use m_headerData.
                if ( Data is ColumnCollection)
                {
                    return ((ColumnCollection)Data).HeaderColumn.HeaderText;
                }
                return m_headerData;
            }
            set
            {
                // For a header row the value is stored as text through Convert.ToString, so a
                // non-string value comes back as a string.
                if ( Data is ColumnCollection)
                {
                    ((ColumnCollection)Data).HeaderColumn.HeaderText = Convert.ToString( value);
                }
                else
                {
                    m_headerData = value;
                }
            }
        }

        internal void Reset()
        {
            // Clearing the cache makes the next Data access read the item from the manager again;
            // a row without a manager simply loses its data.
            m_data = null;
        }

        public string[] StringData
        {
            get
            {
                // Returns the data only when it is a string array, returns an empty array when
                // there is no data, and returns null for any other kind of data, such as an object
                // list or a bound item.
                if ( Data is string[])
                    return (string[])Data;
                if ( Data == null)
                    return new string[0];
                return null;
            }
            set
            {
                // Writes the cache directly, so setting null on a bound row makes the next Data
                // access fetch from the manager again.
                m_data = value;
            }
        }

        /// <summary>
        /// Gets or sets height of this row.
        /// </summary>
        public int Height
        {
            get{ return m_height; }
			set
			{ 
				// Only a real change notifies the parent, and the event carries the previous
				// height so the parent can work out the difference.
				if (m_height != value)
				{				
					int oldValue = m_height;
					m_height = value; 

                    if (m_rowCollection != null && m_rowCollection.Parent != null )
					{
						m_rowCollection.Parent.OnRowResize(new RowResizeEventArgs(this, oldValue));
					}
				}
			}
        }

        /// <summary>
        /// Determines whether this <see cref="Row"/> object is header.
        /// </summary>
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public bool IsHeader
        {
            get{ return Data is ColumnCollection;}
        }

        /// <summary>
        /// Returns or sets value of specified cell.
        /// </summary>
        public object this[ int index ]
        {
            get
            {
                // Any negative index addresses the header data rather than a cell.
                if ( index < 0 )
                {
                    return HeaderData;
                }
                else
                {
                    // Non-list data or an out-of-range index yields null instead of an exception.
                    if ( Data is IList && index >= 0 && index < ((IList)Data).Count )
                        return ((IList)Data)[index];
                    return null;
                }
            }
            set
            {
                if ( index < 0 )
                {
                    HeaderData = value;
                }
                else
                {
                    // A write outside the list's range, or to data that is not a list, is dropped
                    // without notice.
                    if (Data is IList && index >= 0 && index < ((IList)Data).Count)
                    {
                        ((IList)Data)[index] = value;
                        if (m_rowCollection != null && m_rowCollection.Parent != null)
                        {
                            // The parent is told about the change by the row's current position in
                            // the collection.
                            int rowIndex = m_rowCollection.IndexOf(this);
                            m_rowCollection.Parent.SetChangeLocalRow(rowIndex, true);
                        }
                    }
                }
            }
        }

		public object this[ string name ]
		{
			get
			{
                PropertyDescriptorCollection pdc = null;
                PropertyDescriptor pd = null;

                if (m_map != null)
                {
                    // A mapping, when present, takes precedence over the data object's own
                    // properties, and the name is matched ignoring case.
                    pdc = m_map.GetPropertyDescriptors();
                }
                else if (Data != null)
                {
                    pdc = TypeDescriptor.GetProperties(Data);
                }

                if (pdc != null)
                {
                    pd = pdc.Find(name, true);
                }
                // An unknown name, or a row with neither a mapping nor data, gives null.
                if (pd != null)
                {
                    return pd.GetValue(Data);
                }

                
			    return null;
			}
			set
            {
                PropertyDescriptorCollection pdc = null;
                PropertyDescriptor pd = null;

                if (m_map != null)
                {
                    pdc = m_map.GetPropertyDescriptors();
                }
                else if (Data != null)
                {
                    pdc = TypeDescriptor.GetProperties(Data);
                }

                if (pdc != null)
                {
                    pd = pdc.Find(name, true);
                }
                if (pd != null)
                {
                    // If the value cannot be set as it is, it is converted to the property's type
                    // with the current culture and set again; a second failure propagates to the
                    // caller.
                    try
                    {
                        pd.SetValue(Data, value);
                    }
                    catch
                    {
                        pd.SetValue(Data, Convert.ChangeType(value, pd.PropertyType, CultureInfo.CurrentCulture));            
                    }
                }
            }  
		}

		public object this[ Column column ]
		{
			get
			{
				// A row with no data shows nothing, and a header row shows the column's header
				// text.
				if ( Data == null )
					return null;
				if ( Data is ColumnCollection )
					return column.HeaderText;
				// An empty DataMember selects the cell by the column's Index; otherwise the cell
				// is selected by property name.
				if ( column.DataMember == "" )
					return this[ column.Index ];
				else
					return this[ column.DataMember ];
			}
			set
			{
				// Unlike the getter, this does not check for header rows or missing data before
				// writing.
				if (column.DataMember == "")
					this[column.Index] = value;
				else
					this[column.DataMember] = value;
			}
		}

        /// <summary>
        /// Gets or sets whether row is enabled.
        /// </summary>
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public bool Enabled
        {
            get
            {
                return m_enabled;
            }
            set
            {
                if (m_enabled != value)
                {
                    m_enabled = value;
                }
            }
        }

        /// <summary>
        /// Gets or sets whether row is autosized
        /// </summary>
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public AutoSizeRowMode AutoSizeRowMode
        {
            get
            {
                return m_autoSizeRowMode;
            }
            set
            {
                if (m_autoSizeRowMode != value)
                {
                    AutoSizeRowMode oldValue = m_autoSizeRowMode;
                    m_autoSizeRowMode = value;
                    // Changing the mode marks the row for re-measuring, and the parent then
                    // updates its auto-sized rows from the old and new modes and resizes them.
                    m_autoSizeRowHeightRecalculate = true;

                    if (m_rowCollection != null && m_rowCollection.Parent != null)
                    {
                        m_rowCollection.Parent.UpdateAutoRows(oldValue, m_autoSizeRowMode);
                        m_rowCollection.Parent.AutoResizeRows();
                    }
                }
            }
        }
        #endregion

        internal int GetPreferredHeight(Graphics gr, AutoSizeRowMode autoSizeMode, ColumnCollection columns, int defaultHeight, bool alternating, bool rtl)
        {
            // && binds tighter than ||, so AllCells always measures, while DisplayedCells measures
            // only when the row is marked for recalculation.
            if (autoSizeMode == AutoSizeRowMode.AllCells || m_autoSizeRowHeightRecalculate && autoSizeMode == AutoSizeRowMode.DisplayedCells)
            {
                int preferredHeight = defaultHeight;
                // The padding is 6 pixels of height and 4 of width at 96 DPI, scaled by the device
                // resolution; at 144 DPI that gives 9 and 6.
                int extraRowHeight = (int)(6 * (gr.DpiY / 96f));
                int extraColumnHeight = (int)(4 * (gr.DpiX / 96f));

                bool headerRow = IsHeader;

                foreach (Column column in columns)
                {
                    // The column's header or body style, alternating or not, supplies the format
                    // and the font used for measuring.
                    Style style = column.GetStyle(headerRow, false, alternating);

                    string text = style.Format(this[column]);
                    // Text is wrapped to the column width less the horizontal padding, and the row
                    // takes the tallest result, never less than defaultHeight.
                    int height = Renvaren.Drawing.GraphicsEx.MeasureString(gr, text, style.Font, column.Width - extraColumnHeight, rtl).Height + extraRowHeight;
                    if (preferredHeight < height)
                        preferredHeight = height;

                }
                // Clearing the flag stops DisplayedCells from measuring again until
                // OnRecalculateHeight or a mode change sets it.
                m_autoSizeRowHeightRecalculate = false;
                return preferredHeight;
            }
            else
            {
                // Without auto-sizing, the stored Height is returned unchanged and defaultHeight
                // is ignored.
                return this.Height;
            }
        }

        internal void OnRecalculateHeight()
        {
            m_autoSizeRowHeightRecalculate = true;
        }

        #region Data members
        int m_height;
		object m_data;
        object m_headerData;
        private Mapping m_map;
		private CurrencyManager m_manager;
        private RowCollection m_rowCollection;
        private bool m_enabled = true;
        private AutoSizeRowMode m_autoSizeRowMode;
        /// <summary>
        /// Starts true, so the first DisplayedCells pass measures each row once.
        /// </summary>
        private bool m_autoSizeRowHeightRecalculate = true;

        #endregion
    }
}
