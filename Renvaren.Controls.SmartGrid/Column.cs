/*
 * Describes one grid column as a designer-hosted component: its width and sizing rules, style
 * names, data and image members, and cell-editing settings, followed by the event-argument classes
 * the grid raises. Column setters report changes to the owning grid through Parent. Most of them
 * call OnColumnChanged, which marks the cached header width stale and asks the grid to update its
 * layout. Width reports through OnColumnResize instead, and AutoSizeColumnMode asks the grid to
 * rebuild and resize its auto columns. During auto-sizing the grid calls GetPreferredWidth once
 * per column, passing a remaining width and a remaining fill weight by reference, so each call
 * consumes part of a budget shared with the columns after it.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Globalization;
using System.Drawing.Design;
using System.Windows.Forms;
using System.ComponentModel.Design;

namespace Renvaren.Controls.SmartGrid
{
	#region Column
	[
	System.ComponentModel.DesignTimeVisible(false),
	System.ComponentModel.ToolboxItem(false),
	System.ComponentModel.Localizable(false),
	Designer(typeof(Renvaren.Controls.SmartGrid.Design.ColumnDesigner)),
	System.ComponentModel.TypeConverter(typeof(Renvaren.Controls.SmartGrid.Design.ColumnConverter)),
	]
	public class Column : System.ComponentModel.Component
	{
		/// <summary>
		/// Current width; the setter clamps negatives to 0. MinimumWidth is not enforced here, only
		/// in GetPreferredWidth.
		/// </summary>
		private int m_width;
		private int m_minimumWidth;
		/// <summary>
		/// Share of the remaining width this column takes in Fill mode. It is used as a numerator
		/// in GetPreferredWidth, so the setter rejects values of 0 or less.
		/// </summary>
		private float m_fillWeight;
		private bool m_bGridLine = true;
		private Alignment m_Alignment = Alignment.TopLeft;
		private string m_HeaderText;
		private string m_DataMember; 
		private string m_ImageMember; 
		private ImageList m_ImageList;
		private string m_Style;
		private string m_HeaderStyle;
		private string m_AlternatingStyle;
		private string m_SelectionStyle;		
		private bool m_bCustomizeCells;
		private string m_name;
		private CellEditType m_cellEdit = CellEditType.None;
		/// <summary>
		/// ShouldSerializeEditMode compares against the same grid default, so the designer writes
		/// out only values that differ from it.
		/// </summary>
		private EditMode m_editMode = SmartGrid.DefaultEditMode;
		/// <summary>
		/// Editor shown for custom cell editing. The CellEditCustomControl getter adds it to the
		/// grid's Controls on demand.
		/// </summary>
		private Control m_EditingControl = null;
		/// <summary>
		/// Owning grid; null while the column is detached, and every grid notification below is
		/// skipped in that case.
		/// </summary>
		public SmartGrid Parent;
		private AutoSizeColumnMode m_autoSizeColumnMode;
		/// <summary>
		/// Cached header width used by auto-sizing. It is valid only while
		/// m_autoSizeHeaderRecalculate is false, and OnColumnChanged sets that flag back to true.
		/// </summary>
		[NonSerialized]
		private int m_autoSizeHeaderWidth;
		[NonSerialized]
		private bool m_autoSizeHeaderRecalculate = true;
		[NonSerialized]
		private float m_tooltipClickWeight = -1;
		
		public Column()
		{
			m_width = SmartGrid.DefaultColumnWidth;
			m_minimumWidth = SmartGrid.DefaultColumnMinimumWidth;
			m_fillWeight = 100;
			m_HeaderText = "";
			m_DataMember = "";
			m_ImageMember = "";
		}

		/// <summary>
		/// Unlike the parameterless constructor, this leaves m_minimumWidth at 0 and the style
		/// names null, which their getters read back as "".
		/// </summary>
		public Column(int width, string headerText, string dataMember)
		{  
			m_width = width;
			m_HeaderText = headerText;
			m_DataMember = dataMember;
			m_ImageMember = "";
			m_fillWeight = 100;
		}

		/// <summary>
		/// Parent, Name, the edit settings and the editing control are not copied, so the copy
		/// starts detached. GridLine and Alignment are reset to their defaults rather than copied.
		/// The style assignments go through the setters, but with Parent null they only set the
		/// header recalculation flag.
		/// </summary>
		public Column(Column column)
		{
			m_width = column.m_width;
			m_minimumWidth = column.m_minimumWidth;
			m_fillWeight = column.m_fillWeight;
			m_HeaderText = column.m_HeaderText;
			m_DataMember = column.m_DataMember;
			m_ImageMember = column.m_ImageMember;
			m_ImageList = column.m_ImageList;
			Style = column.Style;
			HeaderStyle = column.HeaderStyle;
			AlternatingStyle = column.AlternatingStyle;
			SelectionStyle = column.SelectionStyle;
			m_bCustomizeCells = column.CustomizeCells;           
			m_bGridLine = true;
			m_Alignment = Alignment.TopLeft;
			m_autoSizeColumnMode = column.AutoSizeColumnMode;
		}

		/// <summary>
		/// Clearing Parent stops later property changes from calling into the grid.
		/// </summary>
		protected override void Dispose(bool disposing)
		{
			Parent = null;
			base.Dispose(disposing);
		}

		#region Editing
		[
		Category("Editing"),
		DefaultValue(CellEditType.None),
		]
		public CellEditType CellEdit
		{
			get
			{
				return m_cellEdit;
			}
			set
			{
				m_cellEdit = value;
			}
		}

		[
		Category("Editing"),
		]
		public EditMode EditMode
		{
			get
			{
				return m_editMode;
			}
			// In Auto mode the custom editor's arrow keys are routed to CustomControl_KeyDown for
			// cell navigation; in any other mode the handler is removed. Reading
			// CellEditCustomControl here can add the control to the grid.
			set
			{
				m_editMode = value;
				if (value == EditMode.Auto)
				{
					if (CellEditCustomControl != null)
						CellEditCustomControl.KeyDown += new KeyEventHandler(CustomControl_KeyDown);
				}
				else
				{
					if (CellEditCustomControl != null)
						CellEditCustomControl.KeyDown -= new KeyEventHandler(CustomControl_KeyDown);
				}
			}
		}

		protected virtual bool ShouldSerializeCellEdit()
		{
			return (m_cellEdit != CellEditType.None);			
		}

		protected virtual bool ShouldSerializeEditMode()
		{
			return (m_editMode != SmartGrid.DefaultEditMode);
		}
	
		/// <summary>
		/// The getter makes sure the editor is a child of the grid before handing it out. The
		/// setter removes the previous editor from the grid and hides the new one until editing
		/// starts. It hooks the new editor's KeyDown only when EditMode is already Auto.
		/// </summary>
		public Control CellEditCustomControl
		{
			get
			{
				if(Parent != null && !Parent.Controls.Contains(m_EditingControl))
				{
					Parent.Controls.Add(m_EditingControl);
				}
				return m_EditingControl; 
			}
			set 
			{
				Control oldControl = m_EditingControl;
				if(oldControl != value)
				{
					m_EditingControl = value;
					if(oldControl != null && Parent != null)
					{
						Parent.Controls.Remove(oldControl);
					}
					if(value != null)
					{
						value.Hide();
						if (EditMode == EditMode.Auto)
							value.KeyDown += new KeyEventHandler(CustomControl_KeyDown);
					}
				}
			}
		}

		protected virtual bool ShouldSerializeCellEditCustomControl()
		{
			return (m_EditingControl != null);			
		}
		#endregion

		#region Style
		/// <summary>
		/// The getter turns null into "", and the setter stores "" as null, so unset and empty mean
		/// the same. GetStyle passes the raw field, null included, to the grid. Only a real change
		/// triggers OnColumnChanged. HeaderStyle, AlternatingStyle and SelectionStyle below follow
		/// the same rules.
		/// </summary>
		[
		Category("Style"),
		DefaultValue(""),
		TypeConverter(typeof(Renvaren.Controls.SmartGrid.Design.ColumnStyleConverter)),
		]
		public string Style
		{
			get
			{
				if(m_Style == null)
				{
					return "";
				}
				return m_Style;
			}
			set
			{
				if(Style != value)
				{
					if(value == "")
					{
						value = null;
					}
					m_Style = value;
					OnColumnChanged();
				}
			}
		}

		[
		Category("Style"),
		DefaultValue(""),
		TypeConverter(typeof(Renvaren.Controls.SmartGrid.Design.ColumnStyleConverter)),
		]
		public string HeaderStyle
		{
			get
			{
				if(m_HeaderStyle == null)
				{
					return "";
				}
				return m_HeaderStyle;
			}
			set
			{
				if(HeaderStyle != value)
				{
					if(value == "")
					{
						value = null;
					}
					m_HeaderStyle = value;
					OnColumnChanged();
				}
			}
		}

		[
		Category("Style"),
		DefaultValue(""),
		TypeConverter(typeof(Renvaren.Controls.SmartGrid.Design.ColumnStyleConverter)),
		]
		public string AlternatingStyle
		{
			get
			{
				if(m_AlternatingStyle == null)
				{
					return "";
				}
				return m_AlternatingStyle;
			}
			set
			{

				if(AlternatingStyle != value)
				{
					if(value == "")
					{
						value = null;
					}
					m_AlternatingStyle = value;
					OnColumnChanged();
				}
			}
		}

		[
		Category("Style"),
		DefaultValue(""),
		TypeConverter(typeof(Renvaren.Controls.SmartGrid.Design.ColumnStyleConverter)),
		]
		public string SelectionStyle
		{
			get
			{
				if(m_SelectionStyle == null)
				{
					return "";
				}
				return m_SelectionStyle;
			}
			set
			{
				if(SelectionStyle != value)
				{
					if(value == "")
					{
						value = null;
					}
					m_SelectionStyle = value;
					OnColumnChanged();
				}
			}
		}
		#endregion

		#region Display
		[
		DefaultValue(75),
		Category("Display")
		]		
		public int Width
		{
			get { return m_width; }
			// The grid receives the previous width in the event args; the new width is read from
			// the column itself. Unlike most setters, this one does not call OnColumnChanged.
			set
			{
				if(m_width != value)
				{
					if(value < 0)
					{
						value = 0;
					}				
					int oldWidth = m_width;
					m_width = value;
					if (Parent != null)
					{
						Parent.OnColumnResize(new ColumnResizeEventArgs(this, oldWidth));
					}
				}
			}
		}

		[
		DefaultValue(5),
		Category("Display")
		]		
		public int MinimumWidth
		{
			get { return m_minimumWidth; }
			set
			{
				if (m_minimumWidth != value)
				{
					m_minimumWidth = value;
				}
			}
		}

		[
		DefaultValue(100f),
		Category("Display"),
		]		
		public float FillWeight
		{
			get { return m_fillWeight; }
			set
			{				
				// Assigning the current value returns early, before the range check.
				if(m_fillWeight != value)
				{
					if(value <= 0)
					{
						throw new ArgumentOutOfRangeException("FillWeight", 
							string.Format(CultureInfo.CurrentCulture, 
							"Value of '{1}' is not valid for '{0}'. '{0}' must be greater than {2}", 
							new object[] { 
								"FillWeight", // {0}
								value.ToString(CultureInfo.CurrentCulture), //{1}
								0.ToString(CultureInfo.CurrentCulture), //{2}
							}));
					}
					m_fillWeight = value;
				}
			}
		}

		[
		Category("Display"),
		Description("Determines the auto size mode for the column.")
		]
		public AutoSizeColumnMode AutoSizeColumnMode
		{
			get { return m_autoSizeColumnMode; }
			// A change makes the grid recompute which columns auto-size, then resize them, in that
			// order.
			set
			{
				if (m_autoSizeColumnMode != value)
				{
					m_autoSizeColumnMode = value;
					if (Parent != null)
					{
						Parent.UpdateAutoColumns();
						Parent.AutoResizeColumns();
					}
				}
			}
		}
		#endregion

		#region Behavior
		protected virtual bool ShouldSerializeAutoSizeColumnMode()
		{
			return (m_autoSizeColumnMode != AutoSizeColumnMode.NotSet);
		}

		[
		Category("Behavior"),
		DefaultValue(Alignment.TopLeft),
		]
		public Alignment Alignment
		{
			get {  return m_Alignment; }
			set
			{
				// Default is normalized to TopLeft, so the stored value is never Default through
				// this setter. SetAlignment below skips both the normalization and the change
				// notification.
				if(value == Alignment.Default)
				{
					value = Alignment.TopLeft;
				}
				if(value != m_Alignment)
				{
					m_Alignment = value;
					OnColumnChanged();
				}
			}
		}

		internal void SetAlignment(Alignment align)
		{
			m_Alignment = align;
		}

		[
		Category("Display"),
		Localizable(false),
		DefaultValue("")
		]		
		public string HeaderText
		{
			get {return m_HeaderText;}
			// The header row's height is recalculated first, because the new text may wrap
			// differently; then the grid is told the header row changed before the layout update.
			set 
			{
				if(m_HeaderText != value)
				{
					m_HeaderText = value;
					if(Parent != null && Parent.Rows != null && Parent.Rows.HeaderRow != null)
					{
						Parent.Rows.HeaderRow.OnRecalculateHeight();
						Parent.SetChangeLocalRow(-1, true);
					}
					OnColumnChanged();
				}
			}
		}

		[
		Category("Data"),
		DefaultValue(""),
		]
		public string DataMember
		{
			get {return m_DataMember;}
			set 
			{
				if(m_DataMember != value)
				{
					m_DataMember = value;
					OnColumnChanged();
				}
			}
		}


		[
		Category("Images"),
		DefaultValue(""),
		]
		public string ImageMember
		{
			get { return m_ImageMember; }
			set
			{
				if(m_ImageMember != value)
				{
					m_ImageMember = value;
					OnColumnChanged();
				}
			}
		}

		[
		DefaultValue(null),
		Category("Images"),
		Description("ImageList containing images/icons used in column"),
		]
		public ImageList ImageList
		{
			get { return m_ImageList; }
			// The column subscribes to the list's Disposed event, so disposing the list clears
			// this property through OnDetachImageList. OnColumnChanged runs even when the same
			// list is assigned again.
			set
			{
				if(value != m_ImageList)
				{
					EventHandler Del = new EventHandler(OnDetachImageList);
					if(m_ImageList != null)
					{
						m_ImageList.Disposed -= Del;
					}
					m_ImageList = value;
					if(value != null)
					{
						value.Disposed += Del;
					}
				}
				OnColumnChanged();			
			}
		}

		private void OnDetachImageList(object sender, EventArgs e)
		{
			ImageList = null;
		}

		protected virtual bool ShouldSerializeImageList()
		{
			return (m_ImageList != null);
		}

		[
		Category("Behavior"),
		Description("Column fires CustomizeCells event if set to true"),
		DefaultValue(false),
		]
		public bool CustomizeCells
		{
			get { return m_bCustomizeCells; }
			set
			{
				if(value != m_bCustomizeCells)
				{
					m_bCustomizeCells = value;
					OnColumnChanged();
				}
			}
		}

		[
		Browsable(false)
		]
		public int Index
		{
			// Returns -1 while detached; otherwise the column's position in the grid's Columns
			// collection.
			get
			{
				if(Parent == null)
				{
					return -1;
				}
				return Parent.Columns.IndexOf(this);
			}
		}

		[
		Category("Display"),
		DefaultValue(true),
		Description("If true, the column gridline (on the right) is displayed."),
		]
		public bool GridLine
		{
			get { return m_bGridLine; }
			set 
			{
				if(value != m_bGridLine)
				{
					m_bGridLine = value;
					OnColumnChanged();
				}
			}
		}
		#endregion

		#region Design
		[
		Category("Design")
		]
		public string Name
		{
			get 
			{ 
				if(m_name == null)
				{
					return "";
				}
				return m_name; 
			}
			set 
			{ 
				// An empty name is stored as null, and the getter returns "" for both.
				m_name = value == null || value.Length == 0 ? null : value;
			}
		}
		#endregion

		#region Other
		[
		Category("Display"),
		DefaultValue(-1.0f)
		]
		public float ToolTipClickWeight
		{
			get { return m_tooltipClickWeight; }
			// Accepts -1 through 100 inclusive and throws outside that range; -1 is the default.
			set
			{				
				if(m_tooltipClickWeight != value)
				{
					if(value < -1f || value > 100f)
					{
						throw new ArgumentOutOfRangeException("ToolTipClickWeight", 
							string.Format(CultureInfo.CurrentCulture, 
							"Value of '{1}' is not valid for '{0}'. '{0}' must be between {2} and {3}.", 
							new object[] { 
								"ToolTipClickWeight", // {0}
								value.ToString(CultureInfo.CurrentCulture), //{1}
								(-1).ToString(CultureInfo.CurrentCulture), //{2}
								(100).ToString(CultureInfo.CurrentCulture), //{3}
							}));
					}
					m_tooltipClickWeight = value;
				}
			}
		}
		#endregion

		#region Events
		/// <summary>
		/// Handles arrow keys coming from the custom editor unless EditMode is ManualAll. Each key
		/// moves the active row or column by one within bounds; Up on row 0 does nothing. Down may
		/// also go past the last loaded row while DbConnector is open. The selected cell is
		/// captured before the move, so the Custom/Auto test concerns the cell being left. When
		/// that test passes, the key is marked handled and editing restarts on the newly selected
		/// cell.
		/// </summary>
		private void CustomControl_KeyDown(object sender, System.Windows.Forms.KeyEventArgs e)
		{
			if (!e.Handled && Parent != null)
			{
				Cell oldSelectedCell = Parent.SelectedCell;
				if (EditMode != EditMode.ManualAll)
				{
					switch (e.KeyData)
					{
						case System.Windows.Forms.Keys.Up:
							{
								if (Parent.ActiveRowIndex > 0)
								{
									Parent.ActiveRowIndex--;
									if (oldSelectedCell.Column.CellEdit == CellEditType.Custom && oldSelectedCell.Column.EditMode == EditMode.Auto)
									{
										e.Handled = true;
										Parent.EditSelectedCell(true, false);
									}
								}
								break;
							}
						case System.Windows.Forms.Keys.Down:
							{
								if (Parent.ActiveRowIndex < Parent.Rows.Count - 1 || Parent.DbConnector.IsOpen)
								{
									Parent.ActiveRowIndex++;
									if (oldSelectedCell.Column.CellEdit == CellEditType.Custom && oldSelectedCell.Column.EditMode == EditMode.Auto)
									{
										e.Handled = true;
										Parent.EditSelectedCell(true, false);
									}
								}
								break;
							}
						case System.Windows.Forms.Keys.Left:
							{
								if (Parent.ActiveColumnIndex > 0)
								{
									Parent.ActiveColumnIndex--;
									if (oldSelectedCell.Column.CellEdit == CellEditType.Custom && oldSelectedCell.Column.EditMode == EditMode.Auto)
									{
										e.Handled = true;
										Parent.EditSelectedCell(true, false);
									}
								}
								break;
							}
						case System.Windows.Forms.Keys.Right:
							{
								if (Parent.ActiveColumnIndex < Parent.Columns.Count - 1)
								{
									Parent.ActiveColumnIndex++;
									if (oldSelectedCell.Column.CellEdit == CellEditType.Custom && oldSelectedCell.Column.EditMode == EditMode.Auto)
									{
										e.Handled = true;
										Parent.EditSelectedCell(true, false);
									}
								}
								break;
							}
					}
				}
			}
		}
		#endregion

		protected virtual bool ShouldSerializeAlignment()
		{
			// In design mode, the ColumnDesigner's IsLocalizable is called by reflection; if it
			// returns true, Alignment is always serialized. Otherwise it is serialized only when
			// it differs from TopLeft.
			if (this.Site != null && Site.DesignMode)
			{
				object obj = ReflectionHelper.InvokeStaticMethod("Design.ColumnDesigner", "IsLocalizable", new object[] { this.Site });
				if (obj is System.Boolean && (bool)obj)
				{
					return true;
				}
			}
			return (m_Alignment != Alignment.TopLeft);
		}

		public override string ToString()
		{
			return m_HeaderText;
		}

		public virtual Column Clone()
		{
			return new Column(this);
		}

		/// <summary>
		/// The image index comes from the ImageMember field when one is set, and otherwise from
		/// this column's own value. For example, a value of "2" with five images returns Images[2],
		/// while 7 or an unconvertible value returns null because conversion errors are swallowed.
		/// A null value converts to 0.
		/// </summary>
		internal Image GetImage(Cell cell)
		{
			Image img = null;
			object obj = null;
			if(m_ImageMember != "")
			{
				obj = cell.Row[m_ImageMember];			
			}
			else
			{
				obj = cell.Row[this];			
			}

			if(m_ImageList != null)
			{
				try
				{
					int i =  Convert.ToInt32(obj);
					if(i >= 0 && i < m_ImageList.Images.Count)
					{
						img = m_ImageList.Images[i];
					}
				}
				catch
				{			
				}
			}
			return img;
		}

		/// <summary>
		/// The flags take priority as header, then selected, then alternating, then normal. The
		/// grid resolves the chosen name, which may be null. A detached column gets a new default
		/// Style.
		/// </summary>
		internal Style GetStyle(bool header, bool selected, bool alternating)
		{
			string sStyle;
			if(header)
			{
				sStyle = m_HeaderStyle;
			}
			else if(selected)
			{
				sStyle = m_SelectionStyle;
			}
			else if(alternating)
			{
				sStyle = m_AlternatingStyle;
			}
			else
			{
				sStyle = m_Style;
			}

			if(Parent != null)
			{
				return Parent.GetStyle(sStyle, header);
			}
			return new Style();
		}

		internal Style GetStyle(Cell cell)
		{	
			if(cell != null)
				return GetStyle(cell.Header, cell.Selected, cell.Alternating);
			// A null cell is styled as a header.
			return GetStyle(true, false, false);
		}

		/// <summary>
		/// In the cell modes, the header is included only when the mode's value contains the
		/// ColumnHeader bits. Every mode is clamped to MinimumWidth, and the result is subtracted
		/// from the shared width even when the column is not Fill.
		/// </summary>
		internal int GetPreferredWidth(Graphics gr, AutoSizeColumnMode autoSizeColumnMode, ref int width, ref float allFillWeight)
		{	
			int retWidth = 0;						
			switch(autoSizeColumnMode)
			{
				case AutoSizeColumnMode.AllCellsExceptHeader:
				case AutoSizeColumnMode.AllCells:
				{
					retWidth = AutoSizeCellsRecalculate(gr, true, retWidth, ((autoSizeColumnMode & AutoSizeColumnMode.ColumnHeader) == AutoSizeColumnMode.ColumnHeader));
					break;		
				}
				case AutoSizeColumnMode.DisplayedCellsExceptHeader:
				case AutoSizeColumnMode.DisplayedCells:
				{
					retWidth = AutoSizeCellsRecalculate(gr, false, retWidth, ((autoSizeColumnMode & AutoSizeColumnMode.ColumnHeader) == AutoSizeColumnMode.ColumnHeader));
					break;				
				}
				case AutoSizeColumnMode.ColumnHeader:
				{
					retWidth = AutoSizeHeaderRecalculate(gr);
					break;				
				}
				case AutoSizeColumnMode.Fill:
				{
					// The column takes its share of whatever width is still left. For example,
					// with 300 left, a total weight of 300 and a weight of 100, it gets 100; that
					// leaves 200 and 200, so a following column of weight 200 gets all the
					// remaining 200.
					retWidth = (int)((float)FillWeight / allFillWeight * width);
					break;
				}
				case AutoSizeColumnMode.NotSet:
				default:				
				{
					retWidth = Width;
					break;				
				}			
			}	
			retWidth = retWidth < MinimumWidth ? MinimumWidth : retWidth;
			width = width - retWidth;
			if(autoSizeColumnMode == AutoSizeColumnMode.Fill)
			{
				// Fill columns remove their own weight so the next Fill column's share is computed
				// against the remaining total only.
				allFillWeight = allFillWeight - FillWeight;
			}
			return retWidth;
		}

		/// <summary>
		/// Measures the header text in the header style's font and adds 8 pixels of padding; a
		/// measured 52.7 gives 60. The result is cached until OnColumnChanged invalidates it.
		/// </summary>
		private int AutoSizeHeaderRecalculate(Graphics gr)
		{
			if (m_autoSizeHeaderRecalculate)
			{
				SizeF headerSize = gr.MeasureString(m_HeaderText, GetStyle(true, false, false).Font);
				m_autoSizeHeaderWidth = (int)headerSize.Width + 8;
				m_autoSizeHeaderRecalculate = false;
			}
			return m_autoSizeHeaderWidth;
		}

		/// <summary>
		/// Measures either every row or only the visible range, with the upper index exclusive. The
		/// header width becomes the starting value when the header is requested or the range is
		/// empty. Odd rows use the alternating style, matching how they are drawn. Each value is
		/// formatted, measured and padded by 8, and the widest one wins; null rows are skipped.
		/// </summary>
		private int AutoSizeCellsRecalculate(Graphics gr, bool allCells, int width, bool withHeader)
		{
			int retWidth = width;
			if (Parent != null && Parent.Cells != null)
			{
				int firstIndex = allCells ? 0 : Parent.Cells.FirstVisibleRowIndex;
				int lastIndex = allCells ? Parent.Rows.Count : Parent.Cells.LastVisibleRowIndex;
				Style style = GetStyle(false, false, false);
				Style alternateStyle = GetStyle(false, false, true);

				if (withHeader || lastIndex - firstIndex <= 0)
				{
					retWidth = AutoSizeHeaderRecalculate(gr);
				}

				for (int i = firstIndex; i < lastIndex; i++)
				{
					Row row = Parent.Rows[i];
					if (row != null)
					{
						Style style1 = (i & 0x1) == 1 ? alternateStyle : style;
						string sText = style1.Format(row[this]);
						SizeF size = gr.MeasureString(sText, style1.Font);
						retWidth = (int)size.Width + 8 > retWidth ? (int)size.Width + 8 : retWidth;
					}
				}
			}
			return retWidth;
		}

		/// <summary>
		/// Invalidates the cached header width before the layout update, so auto-sizing remeasures
		/// after any change to text, style or alignment.
		/// </summary>
		private void OnColumnChanged()
		{
			m_autoSizeHeaderRecalculate = true;
			if(Parent != null)
			{
				Parent.UpdateLayout();
			}
		}
	}
	#endregion

	#region Column event args	

	/// <summary>
	/// Wraps the incoming cell in a CustomCell, so handlers work on that wrapper; Cell can also be
	/// replaced.
	/// </summary>
	public class CustomizeCellEventArgs : EventArgs
	{		
		private Cell m_Cell;
		public CustomizeCellEventArgs(Cell cell)
		{
			m_Cell = new CustomCell(cell);
		}

		internal CustomizeCellEventArgs()
		{
			m_Cell = null;
		}

		public Cell Cell
		{
			get {return m_Cell;}
			set {m_Cell = value;}
		}	
	}

	/// <summary>
	/// Read-only cell carrier; the internal constructor leaves the cell null for the grid to fill
	/// in.
	/// </summary>
	public class CellEventArgs : EventArgs
	{
		internal Cell m_Cell;
		
		public CellEventArgs(Cell cell)
		{
			m_Cell = cell;
		}

		internal CellEventArgs()
		{
			m_Cell = null;
		}	

		public Cell Cell
		{
			get {return m_Cell;}
		}
	}

	/// <summary>
	/// Raised from Column.Width. OldWidth holds the width before the change, and Column.Width holds
	/// the new one.
	/// </summary>
	public class ColumnResizeEventArgs : EventArgs
	{
		internal Column m_Column;
		internal int m_oldWidth;
		
		public ColumnResizeEventArgs(Column c, int nOldWidth)
		{
			m_Column = c;
			m_oldWidth = nOldWidth;
		}

		internal ColumnResizeEventArgs()
		{
			m_Column = null;
		}		

		public Column Column
		{
			get {return m_Column;}
		}
		public int OldWidth
		{
			get { return m_oldWidth;}
		}
	}

	/// <summary>
	/// Carries a row and its height before a resize.
	/// </summary>
	public class RowResizeEventArgs : EventArgs
	{
		internal Row m_Row;
		internal int m_oldHeight;

		public RowResizeEventArgs(Row r, int nOldHeight)
		{
			m_Row = r;
			m_oldHeight = nOldHeight;
		}

		internal RowResizeEventArgs()
		{
			m_Row = null;
		}		

		public Row Row
		{
			get {return m_Row;}
		}
		public int OldHeight
		{
			get { return m_oldHeight;}
		}
	}	
	
	/// <summary>
	/// Carries a dragged column with its source and target indices.
	/// </summary>
	public class ColumnDragEventArgs : EventArgs
	{
		internal Column m_Column;
		internal int m_newIndex;		
		internal int m_oldIndex;		

		public ColumnDragEventArgs(Column c, int nOldIdnex, int nNewIndex)
		{
			m_Column = c;
			m_oldIndex = nOldIdnex;
			m_newIndex = nNewIndex;
		}

		public Column Column
		{
			get {return m_Column;}
		}

		public int OldIndex
		{
			get {return m_oldIndex;}
		}
		
		public int NewIndex
		{
			get {return m_newIndex;}
		}
	}
	

	/// <summary>
	/// Carries a column, its index and the kind of change made to the collection.
	/// </summary>
	public class ColumnsChangedEventArgs : EventArgs
	{
		internal Column m_Column;
		internal int m_Index;
		internal ChangeType m_Type;

		public ColumnsChangedEventArgs(Column c, int nIdnex, ChangeType type)
		{
			m_Column = c;
			m_Index = nIdnex;
			m_Type = type;
		}

		public Column Column
		{
			get {return m_Column;}
		}

		public int Index
		{
			get {return m_Index;}
		}
		
		public ChangeType Type
		{
			get {return m_Type;}
		}
	}

	/// <summary>
	/// Cancellable text edit. OldText is fixed, but NewText has a setter, so a handler can
	/// substitute the text to be stored.
	/// </summary>
	public class TextBoxEditEventArgs : CancelEventArgs
	{
		private string m_sOldText;
		private string m_sNewText;
		private Cell m_Cell;

		internal TextBoxEditEventArgs()
		{
			m_sOldText = m_sNewText = null;
		}

		internal TextBoxEditEventArgs(string sOldText, string sNewText, Cell cell)
		{
			m_sOldText = sOldText;
			m_sNewText = sNewText;
			m_Cell = cell;
		}
		public string OldText
		{
			get { return m_sOldText; }
		}
		public string NewText
		{
			get { return m_sNewText; }
			set { m_sNewText = value; }
		}
		public Cell Cell
		{
			get { return m_Cell; }
		}
	}

	/// <summary>
	/// Cancellable check box toggle that carries the state before the change.
	/// </summary>
	public class CheckBoxEditEventArgs : CancelEventArgs
	{
		private bool m_bOldState;
		
		internal  CheckBoxEditEventArgs()
		{
			m_bOldState = false;
		}

		internal CheckBoxEditEventArgs(bool bOldState)
		{
			m_bOldState = bOldState;
		}

		public bool OldState
		{
			get { return m_bOldState; }
		}
	}

	/// <summary>
	/// The constructor takes old row, old column, new row, new column, which is not the order the
	/// fields are declared in.
	/// </summary>
	public class SelectionChangingEventArgs : CancelEventArgs
	{
		private int m_iOldActiveRowIndex;
		private int m_iNewActiveRowIndex;
		
		private int m_iOldActiveColumnIndex;
		private int m_iNewActiveColumnIndex;
		internal SelectionChangingEventArgs(int oldActiveRowIndex, int oldActiveColumnIndex, int newActiveRowIndex, int newActiveColumnIndex)
		{			
			m_iOldActiveRowIndex = oldActiveRowIndex;			
			m_iNewActiveRowIndex = newActiveRowIndex;

			m_iOldActiveColumnIndex = oldActiveColumnIndex;
			m_iNewActiveColumnIndex = newActiveColumnIndex;
		}

		public int OldActiveRowIndex
		{
			get { return m_iOldActiveRowIndex; }
		}

		public int NewActiveRowIndex
		{
			get { return m_iNewActiveRowIndex; }					
		}

		public int OldActiveColumnIndex
		{
			get { return m_iOldActiveColumnIndex; }					
		}
		
		public int NewActiveColumnIndex
		{
			get { return m_iNewActiveColumnIndex; }					
		}
	}

	/// <summary>
	/// Cancellable custom edit carrying the cell and the editor control.
	/// </summary>
	public class CustomEditEventArgs : CancelEventArgs
	{		
		private Control m_Control;
		private Cell m_cell;

		internal CustomEditEventArgs()
		{
			m_Control = null;
		}

		internal CustomEditEventArgs(Cell cell, Control control)
		{
			m_Control = control;
			m_cell = cell;
		}

		public Control Control
		{
			get { return m_Control; }
		}
		public Cell Cell
		{
			get { return m_cell; }
		}
	}

	/// <summary>
	/// Cancellable row addition. Row starts null, and its setter lets a handler supply the row to
	/// add.
	/// </summary>
	public class RowAddingEventArgs : CancelEventArgs
	{
		private Row m_row;
		private int m_nRowIndex;

		public RowAddingEventArgs(int rowIndex)
		{
			m_nRowIndex= rowIndex;
			m_row = null;
		}

		public Row Row
		{
			get { return m_row; }
			set { m_row = value; }
		}

		public int RowIndex
		{
			get { return m_nRowIndex; }
		}
	}
	

	/// <summary>
	/// Plain settable carrier for the scroll type, mode and edge.
	/// </summary>
	public class ScrollEventArgs : EventArgs
	{
		private ScrollType m_type;
		private ScrollMode m_mode;
		private ScrollEdge m_edge;

		public ScrollEventArgs()
		{
		}

		public ScrollType Type
		{
			get { return m_type; }
			set { m_type = value; }
		}

		public ScrollMode Mode
		{
			get { return m_mode; }
			set { m_mode = value; }
		}

		public ScrollEdge Edge
		{
			get { return m_edge; }
			set { m_edge = value; }
		}
	}

	/// <summary>
	/// Internal notice that a scroll bar's visibility changed.
	/// </summary>
	internal class ScrollVisibleEventArgs : EventArgs
	{
		private bool m_visible;

		public ScrollVisibleEventArgs(bool visible)
		{
			m_visible = visible;
		}

		public bool Visible
		{
			get { return m_visible; }
		}
	}
	#endregion

}
