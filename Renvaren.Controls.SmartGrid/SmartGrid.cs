using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Imaging;
using System.Windows.Forms;
using Renvaren.Drawing;
using System.Data;
using System.IO;
using System.Collections;
using System.Collections.Generic;
using System.Globalization;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Xml;
using System.Xml.Serialization;
using Renvaren.Controls.SmartGrid.Design;
using PlatformID = System.PlatformID;

namespace Renvaren.Controls.SmartGrid
{
    /// <summary>
    /// SmartGrid is a grid control for .NET framework and Compact Framework application. It's designed to fit well in both environments.
    /// </summary>
    /// <example>
    /// The example demonstrates how to work with the SmartGrid control.
    /// <code>
    /// private SmartGrid smartGrid1;
    /// 
    /// private void InitializeComponet()
    /// {
    ///   this.smartGrid1 = new Renvaren.Controls.SmartGrid.SmartGrid();
    ///   this.SuspendLayout();
    ///   this.smartGrid1.Location = new System.Drawing.Point(56, 8);
    ///   this.smartGrid1.Name = "smartGrid1";
    ///   this.smartGrid1.Size = new System.Drawing.Size(120, 152);
    ///   this.smartGrid1.TabIndex = 0;
    ///   //load some data
    ///   this.smartGrid1.DbConnector.ServerType = Renvaren.Controls.SmartGrid.ServerType.SqlServer;
    ///   this.smartGrid1.DbConnector.ConnectionString = "Data Source=.\\SQLEXPRESS;Initial Catalog=Northwind;Password=&lt;password&gt;;User ID=&lt;user&gt;";
    ///   this.smartGrid1.DbConnector.CommandText = "SELECT TOP 100 * FROM Employees";
    ///   this.smartGrid1.AutoColumns = true;
    ///   this.smartGrid1.LoadData(false);
    ///   //connect to event
    ///   this.smartGrid1.CellClick += new Renvaren.Controls.SmartGrid.CellClickHandler(this.smartGrid_CellClick);
    ///   this.Controls.Add(this.smartGrid1);
    /// }
    /// 
    /// private void smartGrid_CellClick(object sender, Renvaren.Controls.SmartGrid.CellEventArgs e)
    /// {
    ///   MessageBox.Show(String.Format("Clicked on cell with value {0}",e.Cell.Data));
    /// }
    /// </code>
    /// </example>
    [Description("Renvaren SmartGrid Control"), Localizable(true)]
    [Designer(typeof(SmartGridDesigner))]
    public class SmartGrid : Control
    {
        /// <summary>
        /// Default thickness shared by both scroll bars: the constructor seeds m_iScrollWidth and
        /// m_iScrollHeight from it, and it is the designer default of ScrollWidth and ScrollHeight.
        /// </summary>
        public const int DefaultScrollWidth = 12;
        /// <summary>
        /// Returned by ColumnHeaderHeight when the row collection is null, which happens after
        /// Dispose; otherwise the height is stored on the header row.
        /// </summary>
        public const int DefaultColumnHeaderHeight = 20;
        /// <summary>
        /// Returned by RowHeaderWidth when the column collection is null after Dispose; otherwise
        /// the width is stored on the header column.
        /// </summary>
        public const int DefaultRowHeaderWidth = 12;

        /// <summary>
        /// Divisor for the inertia decay in OnTouchScrollingTimerTick: each tick removes |momentum|
        /// / 40 + 1 pixels, so 200 px of momentum drops to 194, while anything below 40 px loses
        /// just 1 px per tick.
        /// </summary>
        private const int TouchScrollDecelerate = 40;

        /// <summary>
        /// Static switch read by GetRtlWordWrap; the static constructor sets it to true, so
        /// right-to-left text breaks with BreakRtl unless an application turns it off for every
        /// grid.
        /// </summary>
        public static bool RightToLeftWordWrap { get; set; }

        /// <summary>
        /// Static, so it applies to every grid in the process: when true, BindTo deactivates the
        /// current cell, clears the columns and creates one column per property of the bound items.
        /// </summary>
        public static bool AutoColumns = false;
        /// <summary>
        /// Static; when true BindTo sizes each auto-created column to the header text measured in
        /// HeaderFont plus 8 pixels instead of DefaultColumnWidth.
        /// </summary>
        public static bool AutoColumnWidth = false;
        /// <summary>
        /// Shared header font: the constructor assigns it to the default header style, and the
        /// HeaderFont setter falls back to it when given null.
        /// </summary>
        public static System.Drawing.Font DefaultHeaderFont = new System.Drawing.Font("Tahoma", 8.0f, FontStyle.Bold);
        public static EditMode DefaultEditMode = EditMode.None;
        /// <summary>
        /// Backing value of the static DefaultFont; the Font setter substitutes it when assigned
        /// null.
        /// </summary>
        private static Font s_DefaultFont = new Font("Tahoma", 8.0f, FontStyle.Regular);
        /// <summary>
        /// Last factor passed to ScaleControl, shared by all grids because it is static;
        /// OnMouseMove multiplies the touch sensitivity threshold by it so the drag distance needed
        /// to start scrolling grows with the display scale.
        /// </summary>
        internal static SizeF ScaleFactor = new SizeF(1.0f, 1.0f);

        /// <summary>
        /// True between a mouse press and its release or loss of focus; OnMouseMove and OnMouseUp
        /// ignore input while it is false, so moves that began outside the grid do not drag or
        /// scroll.
        /// </summary>
        private bool m_bMouseDown;
        private BorderStyle m_borderStyle = BorderStyle.FixedSingle;
        /// <summary>
        /// Its Width is the border thickness: CalculateClientRect insets the client area by it,
        /// BorderSize reads and writes it, and BorderColor keeps its Color in step with
        /// m_Colors[12].
        /// </summary>
        internal Pen m_borderPen = new Pen(Color.Black);
        /// <summary>
        /// Set of row indexes whose cells changed since the last paint; SetChangeLocal adds keys
        /// with null values, only the keys matter, and RedrawBackBuffer hands the table to the cell
        /// collection's Draw and clears it after every redraw.
        /// </summary>
        private Hashtable m_rowsChanged = new Hashtable();

        /// <summary>
        /// Paint state shared by all change paths: Empty forces a complete relayout and redraw,
        /// Scrolled lets Validate relayout and FastScroll shift the buffer, Changed redraws only
        /// the marked rows, and Valid lets OnPaint just copy the back buffer to the screen.
        /// </summary>
        private DrawState m_drawState;

        /// <summary>
        /// Active cell position; -1 in either index means no active cell, and the indexes are kept
        /// in range when rows or columns are inserted, removed or cleared.
        /// </summary>
        private int m_activeRowIndex = -1;
        private int m_activeColumnIndex = -1;
        /// <summary>
        /// Scroll distance not yet painted, summed by SetChangeScroll: vertical in visible rows,
        /// horizontal in pixels. RedrawBackBuffer reads both before Validate sets them back to
        /// zero.
        /// </summary>
        private int m_scrollDifV = 0;
        private int m_scrollDifH = 0;

        /// <summary>
        /// Database reader used by LoadData, DoDelayLoad and LoadAdditionalRows; it stays open
        /// between calls while delayed loading still has rows to fetch.
        /// </summary>
        private DataConnector m_dbConnector;

		// scrollbar members
        private ScrollBars m_scrollBars = ScrollBars.Both;
        /// <summary>
        /// Wrappers around the horizontal and vertical scroll bar controls, created on first show
        /// by ShowScrollH and ShowScrollV; while they are null, ScrollHPos and ScrollVPos read 0
        /// and the visibility properties read false.
        /// </summary>
        private ScrollbarWrapper m_hScrollBar = null;
        private ScrollbarWrapper m_vScrollBar = null;
        /// <summary>
        /// Optional user-supplied scroll bar controls set through the HScrollBar and VScrollBar
        /// properties; when non-null they are wrapped instead of a new standard scroll bar.
        /// </summary>
        private Control m_hScrollBarRenvaren = null;
        private Control m_vScrollBarRenvaren = null;
        /// <summary>
        /// Cached visibility of each bar, kept in step with the wrappers through ScrollVisible; the
        /// public properties still report false while the wrapper does not exist.
        /// </summary>
        private bool m_vScrollVisible = false;
        private bool m_hScrollVisible = false;
        /// <summary>
        /// When true, ScrollVUpdate rounds the vertical range up to whole pages so the last page
        /// can be scrolled to its top.
        /// </summary>
        private bool m_scrollVFullPage = false;
        /// <summary>
        /// Default makes the vertical bar follow RightToLeft; Left and Right pin it to one side
        /// (see RightToLeftVScroll).
        /// </summary>
        private ScrollAlign m_scrollVAlign = ScrollAlign.Default;
        /// <summary>
        /// Rows per vertical page click; 0 means ScrollVUpdate derives the page from the number of
        /// displayed rows.
        /// </summary>
        private int m_scrollVLargeChange = 0;
        /// <summary>
        /// Current scroll bar thickness in pixels, rescaled by ScaleControl unless a custom bar is
        /// used and updated by ScrollResize when the bar itself is resized.
        /// </summary>
        private int m_iScrollWidth = DefaultScrollWidth;
        private int m_iScrollHeight = DefaultScrollWidth;
        /// <summary>
        /// Origin of the next scroll notification: ScrollHandler copies it into
        /// ScrollEventArgs.Mode, so the touch code switches it to TouchScrollStart, TouchScroll or
        /// TouchScrollEnd around its own bar changes and back to ScrollBar afterwards.
        /// </summary>
        private ScrollMode m_scrollMode = ScrollMode.ScrollBar;

		// rows & columns & cells
        private int m_cDockedCols = 0;
        /// <summary>
        /// Number of leading rows that stay fixed below the header while the rest scroll; the
        /// vertical scroll value counts only rows after them.
        /// </summary>
        private int m_cDockedRows = 0;
        
        /// <summary>
        /// The three collections are created by the constructor with this grid as parent and are
        /// set to null by Dispose, which is why several getters check them for null.
        /// </summary>
        private ColumnCollection m_colColumns;
        private RowCollection m_colRows;
        private CellCollection m_colCells;

        /// <summary>
        /// The width of the free space
        /// </summary>
        private int m_cxFreeSpaceWidth = 0;

        /// <summary>
        /// Default row heigh
        /// </summary>
        private int m_nRowHeight = 16;
        /// <summary>
        /// Static default row height scaled with the DPI by ScaleDefaults; the per-instance row
        /// height is the separate RowHeight property.
        /// </summary>
        public static int DefaultRowHeight = 16;

        /// <summary>
        /// Static defaults shared by all grids; ScaleDefaults multiplies them whenever the DPI they
        /// were scaled for changes, truncating each result to an integer.
        /// </summary>
        public static int DefaultColumnWidth = 75;
        public static int DefaultColumnMinimumWidth = 5;
        /// <summary>
        /// Padding in pixels between a cell's text and its border, scaled horizontally with the
        /// other defaults.
        /// </summary>
        public static int DefaultTooltipWidth = 8;    //the space between text and the border of a cell

        /// <summary>
        /// Number of rows in collection that are not displayed yet
        /// </summary>
        private int m_iExpectedRows = -1;

		/// <summary>
		/// Containes all styles that are needed for this grid.
		/// </summary>
		private StyleCollection m_colStyles;

        /// <summary>
        /// Behaviour switches seeded by the constructor; m_bAllowResize is checked in OnMouseDown
        /// before a resize may start.
        /// </summary>
        private bool m_bGridLines;
        private bool m_bAllowResize;
        private bool m_bFullRowSelect;
        private bool m_bAllowColumnDrag;
        /// <summary>
        /// Re-armed on every press and release and cleared by the first mouse move that does not
        /// start a column drag, so a drag can only begin at the start of a gesture.
        /// </summary>
        private bool m_bCanColumnDrag;
        /// <summary>
        /// Pixel tolerance around a column divider for starting a resize; ScaleControl multiplies
        /// it by the horizontal scale factor.
        /// </summary>
        private int m_columnResizeSensitivity;

        private bool m_rightToLeft;
        /// <summary>
        /// Static; when true, EndEdit moves focus back to the grid after an edit is committed.
        /// </summary>
        public static bool AutoFocus = true;

		/// <summary>
		/// Default style for normal and alternating cells
		/// </summary>
		private Style m_DefaultStyle;

		/// <summary>
		/// Default style for the headers
		/// </summary>
		private Style m_DefaultHeaderStyle;

        /// <summary>
        /// Colors used by the grid
        /// </summary>
        private Color[] m_Colors;

        /// <summary>
        /// Header visibility and automatic row numbering flags; toggling header visibility changes
        /// the space left for rows, so the setters relayout.
        /// </summary>
        private bool m_bColumnHeadersVisible;
        private bool m_bRowHeadersVisible;
        private bool m_bRowHeaderAutoNumber;

        /// <summary>
        /// Grid-wide column sizing mode; m_autoSizeColumnSet is true when it or any non-docked
        /// column needs auto sizing, and m_bIsAutoResizing keeps auto sizing from re-entering
        /// itself while it sets widths.
        /// </summary>
        private AutoSizeColumnsMode m_autoSizeColumnsMode;
        bool m_autoSizeColumnSet = false;
        bool m_bIsAutoResizing = false;

        /// <summary>
        /// Grid-wide row sizing mode; m_autoSizeRowSet gates AutoResizeRows and m_autoSizeRowCount
        /// counts rows whose own mode is AllCells (see UpdateAutoRows).
        /// </summary>
        private AutoSizeRowsMode m_autoSizeRowsMode;
        bool m_autoSizeRowSet = false;
        int m_autoSizeRowCount;

        /// <summary>
        /// Tells RecalculateAutoRows that row heights must be recomputed; it clears the flag and
        /// AutoResizeRowsInternal sets it again after every pass.
        /// </summary>
        bool m_autoRowsRecalculationNeeded = true;

        /// <summary>
        /// Checkbox bitmaps loaded from embedded resources by ScaleSettings, which disposes and
        /// reloads them whenever the DPI changes.
        /// </summary>
        internal Image imgChecked;
        internal Image imgUnchecked;
        /// <summary>
        /// CheckBox caching structures
        /// </summary>
        internal Hashtable m_htCheckBoxesChecked;
        /// <summary>
        /// Image caches cleared and disposed by ScaleSettings together with the base checkbox
        /// bitmaps.
        /// </summary>
        internal Hashtable m_htCheckBoxesUnchecked;

        /// <summary>
        /// Runs once per process before any grid exists and turns right-to-left word wrapping on.
        /// </summary>
        static SmartGrid()
        {
            RightToLeftWordWrap = true;
        }
        /// <summary>
        /// Static and separate from Font: Font returns the default style's font, this returns the
        /// fallback used when Font is set to null.
        /// </summary>
        public static Font DefaultFont
        {
            get
            {
                return s_DefaultFont;
            }
        }

        /// <summary>
        /// The shared editing TextBox, created lazily by EditingTextBox and disposed by
        /// DeleteEditingTextBox.
        /// </summary>
        private TextBox m_tb = null;

        // when editing cell => true
        private bool m_bIsInEditMode = false;
        /// <summary>
        /// Cell currently being edited; both are -1 when no edit is open, and they are shifted when
        /// rows or columns are inserted, removed or dragged so the edit stays on the same cell.
        /// </summary>
        private int m_nEditedRow, m_nEditedColumn;

        // indicates if one of the scroll bars need updating
        private bool m_bHScrollBarNeedsUpdating = false;
        /// <summary>
        /// Set whenever something changes the scroll range; Validate calls ScrollHUpdate or
        /// ScrollVUpdate only while the matching flag is set, and those methods clear it.
        /// </summary>
        private bool m_bVScrollBarNeedsUpdating = false;

        /// <summary>
        /// Backing field of KeyNavigation, which also attaches the TextBox key handler.
        /// </summary>
        private bool m_bKeyNavigation = false;

        /// <summary>
        /// Backing field of AutoFocusOnClick, read by DoOnClick.
        /// </summary>
        private bool m_bAutoFocusOnClick = false;

        /// <summary>
        /// Set by EndEdit when an AfterCustomEdit handler cancels; ActivateCell checks it right
        /// after calling EndEdit and abandons the selection change.
        /// </summary>
        private bool m_bCancelingEdit = false;

        /// <summary>
        /// Returns one static SolidBrush recoloured on each call, so callers must use it before the
        /// next GetBrush call and must not dispose it; Dispose of any grid disposes it and the next
        /// call creates a new one.
        /// </summary>
        internal static Brush GetBrush(Color c)
        {
            if (s_Brush == null)
            {
                return s_Brush = new SolidBrush(c);
            }
            else
            {
                s_Brush.Color = c;
                return s_Brush;
            }
        }
        /// <summary>
        /// Same single recoloured static Pen pattern as GetBrush.
        /// </summary>
        internal static Pen GetPen(Color c)
        {
            if (s_Pen == null)
            {
                return s_Pen = new Pen(c);
            }
            else
            {
                s_Pen.Color = c;
                return s_Pen;
            }
        }
        private static SolidBrush s_Brush = null;
        private static Pen s_Pen = null;
        private static Bitmap s_Pixel = null;
        /// <summary>
        /// Draws one pixel by setting the only pixel of a cached 1x1 bitmap and drawing that bitmap
        /// at (x, y).
        /// </summary>
        internal static void DrawPixel(Graphics gr, Color c, int x, int y)
        {
            if (s_Pixel == null)
            {
                s_Pixel = new Bitmap(1, 1);
            }
            s_Pixel.SetPixel(0, 0, c);
            gr.DrawImage(s_Pixel, x, y);
        }

        /// <summary>
        /// Milliseconds since system start; callers cast it to uint so later differences stay
        /// positive across the wrap of the signed counter.
        /// </summary>
        int GetTickCount()
        {
            return Environment.TickCount;
        }
        
        /// <summary>
        /// Initializes a new instance of the SmartGrid control.
        /// </summary>
        public SmartGrid()
        {
            // Takes one reference on the shared back buffer; Dispose releases it only while
            // DoubleBuffered is still true, because switching DoubleBuffered off already released
            // it.
            Renvaren.Drawing.BackBufferManager.AddRef();

            m_drawState = DrawState.Empty;

            m_scrollBars = ScrollBars.Both;
            m_scrollVAlign = ScrollAlign.Default;
            m_scrollVFullPage = false;
            m_scrollVLargeChange = 0;
            m_scrollDifV = 0;
            m_scrollDifH = 0;
            m_iExpectedRows = -1;

            m_hScrollBar = null;
            m_vScrollBar = null;
            m_vScrollBarRenvaren = null; m_hScrollBarRenvaren = null;

            m_iScrollWidth = DefaultScrollWidth;
            m_iScrollHeight = DefaultScrollWidth;

            m_vScrollVisible = false;
            m_hScrollVisible = false;

            m_scrollMode = ScrollMode.ScrollBar;

            m_cDockedCols = 0;
            m_cDockedRows = 0;

            m_cxFreeSpaceWidth = 0;

            // The collections get this grid as parent before anything else can read them; later
            // property setters and Dispose depend on them.
            m_colColumns = new ColumnCollection(this);
            m_colRows = new RowCollection(this);
            m_colCells = new CellCollection(this);

            m_colStyles  = new StyleCollection(this);

            m_bGridLines = true;
            m_bAllowResize = true;
            m_bFullRowSelect = false;
            m_bAllowColumnDrag = false;
            m_bCanColumnDrag = true;
            m_columnResizeSensitivity = 2;

            m_autoSizeColumnsMode = AutoSizeColumnsMode.None;
            m_autoSizeColumnSet = false;

            this.m_autoSizeRowsMode = AutoSizeRowsMode.None;
            m_autoSizeRowSet = false;
            m_autoSizeRowCount = 0;
            m_autoRowsRecalculationNeeded = true;

            // m_borderStyle already holds FixedSingle, so this assignment changes nothing and the
            // setter does not call UpdateLayout during construction.
            BorderStyle = BorderStyle.FixedSingle;
            m_dbConnector = new DataConnector();

			
			// Palette indexed by the color properties: 0 BackColor, 1 AlternatingBackColor, 2
			// SelectionBackColor, 3 HeaderBackColor, 4 ForeColor, 5 AlternatingForeColor, 6
			// SelectionForeColor, 7 HeaderForeColor, 8 BackgroundColor, 9 GridLineColor, 11
			// HeaderGridLineColor and 12 BorderColor; slot 10 is reachable only through GetColor.
			m_Colors     =   new Color[13];
            m_Colors[0] = SystemColors.Window;
            m_Colors[1] = SystemColors.Window;
            m_Colors[2] = SystemColors.Highlight;
            m_Colors[3] = SystemColors.Control;
            m_Colors[4] = SystemColors.WindowText;
			m_Colors[5] = SystemColors.WindowText;
            m_Colors[7] = SystemColors.ControlText;
            m_Colors[6] = SystemColors.HighlightText;
			m_Colors[9] = Color.Gray;
            m_Colors[8] = SystemColors.AppWorkspace;
			m_Colors[10] = SystemColors.GrayText;
			m_Colors[11] = Color.Black;
			m_Colors[12] = Color.Black;

			m_DefaultStyle = new Style();
			m_DefaultHeaderStyle = new Style();
			m_DefaultHeaderStyle.Font = DefaultHeaderFont;
			
			
			// Any change to the default cell or header style triggers a full relayout through
			// OnStyleChanged.
			m_DefaultStyle.Changed += new EventHandler(OnStyleChanged);
			m_DefaultHeaderStyle.Changed += new EventHandler(OnStyleChanged);

            m_bColumnHeadersVisible = true;
            m_bRowHeadersVisible = false;
            m_bRowHeaderAutoNumber = false;
            // Change raises CustomizeCell from SetChangeLocal whenever a customizable cell is
            // marked changed.
            m_customizeCellMode = CustomizeCellMode.Change;

            imgChecked = null;
            imgUnchecked = null;
            m_htCheckBoxesChecked = new Hashtable();
            m_htCheckBoxesUnchecked = new Hashtable();

            m_nRowHeight = 16;

            m_tb = null;

            m_bIsInEditMode = false;
            m_nEditedRow = m_nEditedColumn = -1;
            // -1 means the topmost scrollable row is unknown; CountTopmostRowIndex computes it on
            // the first paint because m_bCountTopMostRowIndex is set below.
            m_nTopmostRowIndex = -1;

            // Both flags start true so the first Validate sizes the scroll bars.
            m_bHScrollBarNeedsUpdating = true;
            m_bVScrollBarNeedsUpdating = true;

            m_bCountTopMostRowIndex = true;

            m_headerVistaStyle = false;
            m_selectionVistaStyle = false;
            m_bIsPainted = false;
            // Remembered size used by OnResize to compute how much the control grew while a paint
            // was running.
            m_nOldHeight = Height;
            m_nOldWidth = Width;
            // Extra paints still owed after a resize during painting; RedrawBackBuffer counts it
            // down.
            m_iRepaintsNeeded = 0;
            m_bLayoutChanged = false;

            m_nRowsLoaded = 0;
            m_bManualDataLoading = false;

            m_ToolTipType = ToolTipType.Dynamic;
            m_TooltipForeColor = SystemColors.InfoText;
            m_TooltipBackColor = SystemColors.Info;

            // Inertia timer: disabled until a touch drag is released in OnMouseUp, then ticks
            // every 50 ms until the momentum decays to zero.
            m_TouchScrollingTimer = new Timer();
            m_TouchScrollingTimer.Enabled = false;
            m_TouchScrollingTimer.Interval = 50;
            m_TouchScrollingTimer.Tick += new EventHandler(OnTouchScrollingTimerTick);

            m_bTouchScrolling = false;
            m_bEnableTouchScrolling = false;
            m_TouchScrollDiffX = 0;
            m_TouchScrollDiffY = 0;
            m_TouchAutoScrollDiffX = 0;
            m_TouchAutoScrollDiffY = 0;
            // A touch drag must move at least this many pixels, times ScaleFactor, before
            // scrolling begins.
            m_touchSensitivity = 15;
            m_touchScrollDirection = TouchScrollDirection.Inverse;

            // Loads the checkbox bitmaps at 96 DPI; ScaleControl reloads them later at the real
            // DPI outside design mode.
            ScaleSettings(96F, 96F);
        }

        protected override void Dispose(bool disposing)
        {
            // List handlers are detached first so ListChanged and CurrentChanged from the data
            // source cannot reach the grid while its collections are being torn down.
            RemoveActiveHandlers();    
            m_listManager = null;
            m_dataSource = null;
            // Managed resources are disposed only on an explicit Dispose; the fields are nulled in
            // both cases.
            if (disposing)
            {
                if (m_ToolTip != null) 
                    m_ToolTip.Dispose();
                if (m_dbConnector != null) 
                    m_dbConnector.Dispose();
                if (m_borderPen != null) 
                    m_borderPen.Dispose();
                if (m_TouchScrollingTimer != null)
                    m_TouchScrollingTimer.Dispose();
            }
            m_TouchScrollingTimer = null;
            m_ToolTip = null;
            m_dbConnector = null;
            m_borderPen = null;
            // This balances the AddRef in the constructor, unless DoubleBuffered already released it.
            if (this.m_doubleBuffered)
            {
                // Matches the AddRef in the constructor or in the DoubleBuffered setter.
                Renvaren.Drawing.BackBufferManager.Release();
            }

            // The checkbox bitmaps were created by ScaleSettings and belong to this grid.
            if (imgChecked != null)
            {
                imgChecked.Dispose();
                imgChecked = null;
            }
            if (imgUnchecked != null)
            {
                imgUnchecked.Dispose();
                imgUnchecked = null;
            }
            // Detaching the parent before Clear keeps the row collection from calling back into
            // the grid while it empties.
            if (m_colRows != null)
            {
                m_colRows.SetParent(null);
                m_colRows.Clear();
            }
            m_colRows = null;
            if (m_colColumns != null)
            {
                m_colColumns.Dispose();
                m_colColumns.Clear();
            }
            m_colColumns = null;
            if (m_colStyles != null)
            {
                m_colStyles.Dispose();
                m_colStyles.Clear();
            }
            m_colStyles = null;
            if (m_colCells != null)
            {
                m_colCells.SetParent(null);
            }
            m_colCells = null;


            // These are the static drawing helpers shared by all grids; they are disposed and
            // nulled here and recreated by the next GetBrush, GetPen or DrawPixel call.
            if (s_Brush != null) s_Brush.Dispose();
            s_Brush = null;
            if (s_Pen != null) s_Pen.Dispose();
            s_Pen = null;
            if (s_Pixel != null) s_Pixel.Dispose();
            s_Pixel = null;

            base.Dispose(disposing);
        }

        #region RowHeight
        /// <summary>
        /// Gets/Sets the default height of a row.
        /// </summary>
        [Category("Display"), DefaultValue(16)]
        [Description("Gets or sets the height of SmartGrid's rows.")]
        public int RowHeight
        {
            get
            {
                return m_nRowHeight;
            }

            set
            {
                // Assigning a new value pushes it to every row through Rows.SetHeight; assigning
                // the same value does nothing.
                if (m_nRowHeight != value)
                {
                    m_nRowHeight = value;
                    Rows.SetHeight(m_nRowHeight);
                }
            }
        }
        #endregion

        #region AutoSizeRowsMode
        /// <summary>
        /// Determines how will the row height is calculated.
        /// The heights are calculated only for the visible rows.
        /// If the mode is changed on a SetRow level AutoSizeRowsMode.None or AutoSizeRowsMode.AllCells must be set for the AutoResizeRows function to work properly.
        /// </summary>
        /// <seealso cref="Renvaren.Controls.SmartGrid.SmartGrid.AutoSizeColumnsMode" />
        /// <seealso cref="AutoSizeRowsMode" />
        /// <seealso cref="Renvaren.Controls.SmartGrid.SmartGrid.AutoResizeRows()" />
        /// <seealso cref="Renvaren.Controls.SmartGrid.SmartGrid.AutoResizeRows(AutoSizeRowsMode)" />
        /// <seealso cref="Renvaren.Controls.SmartGrid.SmartGrid.AutoResizeRow(int, AutoSizeRowMode)" />
        [Category("Display")]
        [Description("Determines the auto size mode for the rows.")]
        public AutoSizeRowsMode AutoSizeRowsMode
        {
            get
            {
                return this.m_autoSizeRowsMode;
            }

            set
            {
                if (this.m_autoSizeRowsMode != value)
                {
                    this.m_autoSizeRowsMode = value;
                    // UpdateAutoRows with two None values recomputes m_autoSizeRowSet from the new
                    // grid mode without moving the per-row counter, then AutoResizeRows applies
                    // the mode if any auto sizing is active.
                    UpdateAutoRows(AutoSizeRowMode.None, AutoSizeRowMode.None);
                    AutoResizeRows();
                }
            }
        }

        /// <summary>
        /// Keeps the designer from writing the default None value.
        /// </summary>
        protected virtual bool ShouldSerializeAutoSizeRowsMode()
        {
            return (this.m_autoSizeRowsMode != AutoSizeRowsMode.None);
        }
        #endregion

        #region KeyNavigation
        /// <summary>
        /// Enables/Disables KeyDown event that is fired when user presses a key.
        /// Right arrow - moves the active cell one step right
        /// Left arrow - moves the active cell one step left
        /// Down arrow - moves the active cell one step down
        /// Up arrow - moves the active cell one step up
        /// Return - Initiate edit or keeps it if already started
        /// </summary>
        [Category("KeyNavigation"), DefaultValue(false)]
        [Description("Enable internal keyboard navigation.")]
        public bool KeyNavigation
        {
            get
            {
                return this.m_bKeyNavigation;
            }

            set
            {
                this.m_bKeyNavigation = value;
                // Subscribes or unsubscribes the TextBox key handler; reading EditingTextBox here
                // creates the TextBox if it does not exist yet.
                if (this.m_bKeyNavigation)
                {
                    this.EditingTextBox.KeyDown += new KeyEventHandler(this.m_tb_KeyDown);
                }
                else
                {
                    this.EditingTextBox.KeyDown -= new KeyEventHandler(this.m_tb_KeyDown);
                }
            }
        }
        #endregion

        #region AutoFocusOnClick
        /// <summary>
        /// Indicates whether the SmartGrid get focus on Click event.
        /// </summary>
        [Category("Behavior"), DefaultValue(false)]
        [Description("Indicates whether the SmartGrid get focus on Click event.")]
        public bool AutoFocusOnClick
        {
            get
            {
                return this.m_bAutoFocusOnClick;
            }
            set
            {
                this.m_bAutoFocusOnClick = value;
            }
        }
        #endregion

        #region EditingTextBox
        /// <summary>
        /// Gets the text box used to edit the cells.
        /// </summary>
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public TextBox EditingTextBox
        {
            get
            {
                // Lazy creation: the TextBox is added to the grid's child controls, moved two
                // widths left of the origin and hidden; DrawTextBox later places it over the
                // edited cell.
                if (this.m_tb != null)
                {
                    return this.m_tb;
                }
                this.m_tb = new TextBox();
                this.m_tb.Font = new Font("Tahoma", 8, FontStyle.Regular);
                this.Controls.Add(this.m_tb);
                // Starting off to the left keeps the new control outside the visible area until it
                // is shown.
                this.m_tb.Left = -2 * this.m_tb.Width;
                m_tb.Hide();
                return this.m_tb;
            }
        }
        #endregion

        #region m_tb_KeyDown
        /// <summary>
        /// Key handler of the editing TextBox, attached only while KeyNavigation is on: arrow keys
        /// move the active cell out of the editor, and Enter ends an OnEnter edit.
        /// </summary>
        private void m_tb_KeyDown(object sender, KeyEventArgs e)
        {
            // A handler attached earlier that already handled the key takes precedence.
            if (e.Handled) return;
            
            Cell selCell = this.SelectedCell;

            // Only columns that allow editing react to the arrow keys here; others leave them to
            // the TextBox.
            if (selCell.Column.EditMode != EditMode.None)
            {
                switch (e.KeyData)
                {
                    case Keys.Up:
                        // After each move, a TextBox or Custom column in Auto mode opens its
                        // editor on the new cell right away.
                        if (this.ActiveRowIndex > 0)
                        {
                            this.ActiveRowIndex--;
                            e.Handled = true;
                            Column col = this.Columns[this.m_activeColumnIndex];
                            if ((col.CellEdit == CellEditType.TextBox || col.CellEdit == CellEditType.Custom) && col.EditMode == EditMode.Auto)
                            {
                                this.EditSelectedCell(true, false);
                            }
                        }
                        break;
                    case Keys.Down:
                        // Moving below the last loaded row is allowed while the connector is open,
                        // because the ActiveRowIndex setter can load further rows when DelayLoad
                        // is on.
                        if ((this.ActiveRowIndex < (this.m_colRows.Count - 1)) || (this.m_dbConnector.IsOpen))
                        {
                            this.ActiveRowIndex++;
                            e.Handled = true;
                            Column col = this.Columns[this.m_activeColumnIndex];
                            if ((col.CellEdit == CellEditType.TextBox || col.CellEdit == CellEditType.Custom) && col.EditMode == EditMode.Auto)
                            {
                                this.EditSelectedCell(true, false);
                            }
                        }
                        break;
                    case Keys.Left:
                        // Left leaves the editor only when the caret is at the start with nothing
                        // selected: for "abc" with the caret before "a", 0 + 0 == 0 and the active
                        // column moves left.
                        if ((this.m_tb.SelectionStart + this.m_tb.SelectionLength == 0) && this.ActiveColumnIndex > 0)
                        {
                            this.ActiveColumnIndex--;
                            e.Handled = true;
                            Column col = this.Columns[this.m_activeColumnIndex];
                            if ((col.CellEdit == CellEditType.TextBox || col.CellEdit == CellEditType.Custom) && col.EditMode == EditMode.Auto)
                            {
                                this.EditSelectedCell(true, false);
                            }
                        }
                        break;
                    case Keys.Right:
                        // Right leaves the editor only when the caret or selection ends at the end
                        // of the text: for "abc" that is SelectionStart + SelectionLength == 3.
                        if ((this.m_tb.SelectionStart + this.m_tb.SelectionLength == this.m_tb.Text.Length) && this.ActiveColumnIndex < (this.Columns.Count - 1))
                        {
                            this.ActiveColumnIndex++;
                            e.Handled = true;
                            Column col = this.Columns[this.m_activeColumnIndex];
                            if ((col.CellEdit == CellEditType.TextBox || col.CellEdit == CellEditType.Custom) && col.EditMode == EditMode.Auto)
                            {
                                this.EditSelectedCell(true, false);
                            }
                        }
                        break;
                    default:
                        break;
                }
            }
            // Enter commits the edit in OnEnter columns; it is checked after the switch, so it
            // also runs when an arrow key moved the cell.
            if ((selCell.Column.EditMode == EditMode.OnEnter) && (e.KeyData == Keys.Enter))
            {
                this.EndEdit();
            }
        }
        #endregion

        #region RowHeaderWidth
        /// <summary>
        /// Gets/Sets the width of a rowheader
        /// </summary>
        [Category("Display"), DefaultValue(DefaultRowHeaderWidth)]
        [Description("The width of the rowheader column.")]
        public int RowHeaderWidth
        {
            get
            {
                // The collections are null after Dispose, so the default is returned instead.
                if (m_colColumns == null) return DefaultRowHeaderWidth;
                return m_colColumns.HeaderColumn.Width;
            }

            set
            {
                this.m_colColumns.HeaderColumn.Width = value;
            }
        }
        #endregion

        #region ColumnHeaderHeight
        /// <summary>
        /// Gets/Sets the height of a columnheader
        /// </summary>
        [Category("Display"), DefaultValue(DefaultColumnHeaderHeight)]
        [Description("The height of the columnheader row.")]
        public int ColumnHeaderHeight
        {
            get
            {
                if (m_colRows == null) 
                    return DefaultColumnHeaderHeight;
                // The column header height is stored as the height of the row collection's header
                // row.
                return m_colRows.HeaderRow.Height;
            }

            set
            {
                // After Dispose the setter does nothing.
                if (m_colRows != null)
                {
                    m_colRows.HeaderRow.Height = value;
                    UpdateLayout();
                }
            }
        }
        #endregion

        #region DbConnector
        /// <summary>
        /// Gets the connector used to load data from SQL database
        /// </summary>
        [Category("Data")]
        [Description("DataConnector which is used to load the data from the SqlCe database.")]
        [TypeConverter(typeof(ExpandableObjectConverter))]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public DataConnector DbConnector
        {
            get
            {
                return this.m_dbConnector;
            }
        }
        #endregion

        #region DockedCols
        /// <summary>
        /// Gets/Sets the number of docked columns
        /// </summary>
        [Category("Behavior"), DefaultValue(0)]
        [Description("Number of columns that are not scrolled.")]
        public int DockedColumns
        {
            get
            {
                return m_cDockedCols;
            }

            set
            {
                // Negative counts are clamped to 0.
                if (value < 0) 
                    value = 0;

                if (m_cDockedCols != value)
                {
                    m_cDockedCols = value;
                    // The width of the docked band changes what can scroll, so the horizontal
                    // range is recomputed on the next Validate.
                    m_bHScrollBarNeedsUpdating = true;
                    UpdateLayout();
                }
            }
        }
        #endregion

        #region DockedRows
        /// <summary>
        /// Gets/Sets the number of docked rows
        /// </summary>
        [Category("Behavior"), DefaultValue(0)]
        [Description("Number of rows that are not scrolled.")]
        public int DockedRows
        {
            get
            {
                return m_cDockedRows;
            }

            set
            {
                if (value < 0) 
                    value = 0;

                if (m_cDockedRows != value)
                {
                    // The old count is needed because RecalculateTopmostRowIndex moves the topmost
                    // row by the difference between the old and the new number of docked rows.
                    int oldDockedRows = m_cDockedRows;
                    m_cDockedRows = value;
                    RecalculateTopmostRowIndex(oldDockedRows, value);
                    m_bVScrollBarNeedsUpdating = true;
                    UpdateLayout();
                }
            }
        }
        #endregion

        #region Styles
        /// <summary>
        /// Gets the collection of styles
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public StyleCollection Styles
        {
            get
            {
                return m_colStyles;
            }
        }
        #endregion

        #region Columns
        /// <summary>
        /// Gets the collection of columns
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public ColumnCollection Columns
        {
            get
            {
                return m_colColumns;
            }
        }
        #endregion

        #region Rows
        /// <summary>
        /// Gets the collection of rows
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public RowCollection Rows
        {
            get
            {
                return m_colRows;
            }
        }
        #endregion

        #region Cells
        /// <summary>
        /// Gets the collection of cells
        /// </summary>
        [Browsable(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
        public CellCollection Cells
        {
            get
            {
                return m_colCells;
            }
        }
        #endregion

        #region ExpectedRows
        /// <summary>
        /// Gets/Sets number of expected rows
        /// 
        /// When ExpectedRows is not set, the grid tries to reload next row everytime it is needed. 
        /// Number of requested rows at one time is determined by the number of visible rows plus two.
        /// 
        /// When ExpectedRows is set, the grid only loads the visible rows plus two on each refresh,
        /// until all the rows are displayed. When user then scrolls on, is reloads the missing rows.
        /// 
        /// To load more rows at one time, set the number of visible rows before showing the grip and
        /// determin the ExpectedRows number after all data has been loaded by LoadData()
        /// </summary>
        [Browsable(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
        public int ExpectedRows
        {
            // -1 means the total is unknown; ScrollVUpdate uses a non-negative value as the row
            // count while DelayLoad is on, so the vertical bar covers rows that are not loaded
            // yet, and DoDelayLoad resets it to -1 once loading ends.
            get
            {
                return m_iExpectedRows;
            }

            set
            {
                if (m_iExpectedRows != value)
                {
                    m_iExpectedRows = value;
                    UpdateLayout();
                }
            }
        }
        #endregion

        #region ColumnHeadersVisible
        /// <summary>
        /// Gets/Sets whether or not is the header row visible
        /// </summary>
        [Category("Display"), DefaultValue(true)]
        [Description("If true, the header row with column names is displayed.")]
        public bool ColumnHeadersVisible
        {
            get
            {
                return m_bColumnHeadersVisible;
            }

            set
            {
                if (m_bColumnHeadersVisible != value)
                {
                    // Showing or hiding the header changes the height left for rows, so the
                    // vertical range is flagged too.
                    m_bColumnHeadersVisible = value;
                    UpdateLayout();
                    m_bVScrollBarNeedsUpdating = true;
                }
            }
        }
        #endregion

        #region AutoSizeColumnsMode
        /// <summary>
        /// Determines how will the column width is calculated.
        /// The widths are calculated only for the visible rows.
        /// If the mode is changed on a Column level AutoSizeColumnsMode.None or AutoSizeColumnsMode.CellsExceptHeader must be set for the AutoResizeColumns function to work properly.
        /// </summary>
        /// <seealso cref="Renvaren.Controls.SmartGrid.Column.AutoSizeColumnMode" />
        /// <seealso cref="Renvaren.Controls.SmartGrid.SmartGrid.AutoSizeColumnsMode" />
        /// <seealso cref="Renvaren.Controls.SmartGrid.SmartGrid.AutoResizeColumns()" />
        /// <seealso cref="Renvaren.Controls.SmartGrid.SmartGrid.AutoResizeColumns(AutoSizeColumnsMode)" />
        [Category("Display")]
        [Description("Determines the auto size mode for the columns.")]
        public AutoSizeColumnsMode AutoSizeColumnsMode
        {
            get
            {
                return m_autoSizeColumnsMode;
            }

            set
            {
                if (m_autoSizeColumnsMode != value)
                {
                    m_autoSizeColumnsMode = value;
                    // UpdateAutoColumns recomputes whether any auto sizing is active, then
                    // AutoResizeColumns runs only if it is.
                    UpdateAutoColumns();
                    AutoResizeColumns();
                }
            }
        }

        protected virtual bool ShouldSerializeAutoSizeColumnsMode()
        {
            return (this.m_autoSizeColumnsMode != AutoSizeColumnsMode.None);
        }
        #endregion

        #region GridLines
        /// <summary>
        /// Gets/Sets whether or not are gridlines visible
        /// </summary>
        [Category("Display"), DefaultValue(true)]
        [Description("If true, the header row with column names is displayed.")]
        public bool GridLines
        {
            get
            {
                return m_bGridLines;
            }

            set
            {
                if (m_bGridLines != value)
                {
                    m_bGridLines = value;
                    UpdateLayout();
                }
            }
        }
        #endregion

        #region AllowResize
        /// <summary>
        /// Read by OnMouseDown before it asks the cell collection whether the press is on a
        /// divider.
        /// </summary>
        [Category("Behavior"), DefaultValue(true)]
        [Description("If true, the header row with column names is displayed.")]
        public bool AllowResize
        {
            get
            {
                return m_bAllowResize;
            }

            set
            {
                m_bAllowResize = value;
            }
        }
        #endregion

        #region AllowColumnDrag
        /// <summary>
        /// Gets/Sets whether the columns can be dragged
        /// </summary>
        [Category("Behavior"), DefaultValue(false)]
        [Description("If true, the columns can be draged.")]
        public bool AllowColumnDrag
        {
            get
            {
                return m_bAllowColumnDrag;
            }

            set
            {
                // Read by OnMouseMove: a horizontal drag that starts on a header cell begins a
                // column drag only while this is true.
                m_bAllowColumnDrag = value;
            }
        }
        #endregion

        #region ColumnResizeSensitivity
        /// <summary>
        /// Gets/Sets the pixel sesitivity to column divider for column resize
        /// </summary>
        [Category("Behavior"), DefaultValue(2)]
        [Description("The sensitivity of the column divider while column resize.")]
        public int ColumnResizeSensitivity
        {
            get
            {
                return m_columnResizeSensitivity;
            }

            set
            {
                // ScaleControl multiplies the stored value by the horizontal scale factor.
                m_columnResizeSensitivity = value;
            }
        }
        #endregion

        #region Font
        /// <summary>
        /// Gets/Sets the default font for normal and alternating cells
        /// </summary>
        /// <seealso cref="Renvaren.Controls.SmartGrid.SmartGrid.AlternatingBackColor"/>
        /// <seealso cref="Renvaren.Controls.SmartGrid.SmartGrid.BackColor"/>
        [Category("Appearance")]
        [Description("Default font for normal, alternating and selected cells.")]
        [DefaultValue(typeof(Font), "Tahoma, 8pt")]
        public override Font Font
        {
            get
            {
                return m_DefaultStyle.Font;
            }

            set
            {
                // Null falls back to DefaultFont, so the default style never holds a null font.
                if (value == null)
                {
                    value = DefaultFont;
                }
                // Equals compares the font's family, size and style, so assigning an equal font
                // does not relayout.
                if (m_DefaultStyle.Font.Equals(value) == false)
                {
                    m_DefaultStyle.Font = value;
                    UpdateLayout();
                }
            }
        }
        #endregion

        #region HeaderFont
        /// <summary>
        /// Gets/Sets the font for header cells.
        /// </summary>
        /// <seealso cref="Renvaren.Controls.SmartGrid.SmartGrid.HeaderBackColor"/>
        /// <seealso cref="Renvaren.Controls.SmartGrid.SmartGrid.HeaderForeColor"/>
        [Category("Appearance")]
        [Description("Default font for header cells.")]
        [DefaultValue(typeof(Font), "Tahoma, 8pt, style=Bold")]
        public Font HeaderFont
        {
            get
            {
                return m_DefaultHeaderStyle.Font;
            }

            set
            {
                // Null falls back to DefaultHeaderFont.
                if (value == null)
                {
                    value = DefaultHeaderFont;
                }

                if (m_DefaultHeaderStyle.Font.Equals(value) == false)
                {
                    m_DefaultHeaderStyle.Font = value;
                    UpdateLayout();
                }
            }
        }
        #endregion

        #region RowHeadersVisible
        /// <summary>
        /// Gets/Sets whether or not are header columns visible
        /// </summary>
        [Category("Display"), DefaultValue(false)]
        [Description("If true, the row headers are displayed.")]
        public bool RowHeadersVisible
        {
            get
            {
                return m_bRowHeadersVisible;
            }

            set
            {
                if (m_bRowHeadersVisible != value)
                {
                    m_bRowHeadersVisible = value;
                    // The row header column occupies width on the left, so the cached column
                    // offsets and the horizontal range must be recomputed.
                    Columns.UpdateColumnDistances();
                    m_bHScrollBarNeedsUpdating = true;
                    UpdateLayout();
                }
            }
        }
        #endregion

        #region RowHeaderVisible
        /// <summary>
        /// Gets/Sets wether or not are row headers automatic number
        /// </summary>
        [Category("Display"), DefaultValue(false)]
        [Description("If true, the row headers display row numbers.")]
        public bool RowHeaderAutoNumber
        {
            get
            {
                return m_bRowHeaderAutoNumber;
            }

            set
            {
                if (m_bRowHeaderAutoNumber != value)
                {
                    m_bRowHeaderAutoNumber = value;
                    UpdateLayout();
                }
            }
        }
        #endregion

        #region RowHeaderCustomizeCells
        /// <summary>
        /// Stored on the header column; reads false and ignores writes once Columns is null after
        /// Dispose.
        /// </summary>
        [Category("Display"), DefaultValue(false)]
        [Description("Row header column fires CustomizeCells event if set to true.")]
        public bool RowHeaderCustomizeCells
        {
            get
            {
                if (Columns == null) 
                    return false;
                return Columns.HeaderColumn.CustomizeCells;
            }

            set
            {
                if (Columns != null && Columns.HeaderColumn.CustomizeCells != value)
                {
                    Columns.HeaderColumn.CustomizeCells = value;
                    UpdateLayout();
                }
            }
        }
        #endregion

        #region BorderColor
        /// <summary>
        /// The color set for the border.
        /// </summary>
        [Category("Appearance"), DefaultValue(typeof(Color), "Black")]
        [Description("The border color used to display the border in the control.")]
        public Color BorderColor
        {
            get
            {
                return m_Colors[12];
            }
            set
            {
                if (m_Colors[12] != value)
                {
                    m_Colors[12] = value;
                    // The pen used for the border follows the color, which is also kept in
                    // m_Colors[12] for GetColor.
                    if (m_borderPen != null) m_borderPen.Color = value;
                    UpdateLayout();                    
                }
            }
        }
        #endregion

        #region BorderSize
        /// <summary>
        /// renders a border around the cell
        /// </summary>
        [Category("Appearance"), DefaultValue(1)]
        [Description("The border size used to display the border in the control.")]
        public int BorderSize
        {
            get
            {
                // The pen width is a float and is truncated, so a width of 1.5 reads as 1.
                return (int)m_borderPen.Width;
            }
            set
            {
                if ((int)m_borderPen.Width != value)
                {
                    // Values below 1 become 1; the check runs after the comparison, so assigning 0
                    // to a 1 px border still ends in a relayout with width 1.
                    if (value < 1)
                    {
                        value = 1;
                    }
                    m_borderPen.Width = value;
                    UpdateLayout();
                }
            }
        }
        #endregion

        #region BorderStyle
        /// <summary>
        /// Gets/Sets whether or not is border enabled
        /// </summary>
        [Category("Appearance"), DefaultValue(typeof(BorderStyle), "FixedSingle")]
        [Description("Indicates whether the control should have a border.")]
        public BorderStyle BorderStyle
        {
            get
            {
                return m_borderStyle;
            }

            set
            {
                if (m_borderStyle != value)
                {
                    m_borderStyle = value;
                    UpdateLayout();
                }
            }
        }
        #endregion

        #region Border
        /// <summary>
        /// Gets or sets a value indicating whether or not is border enabled.
        /// </summary>
        [Browsable(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
        [Obsolete("Use the BorderStyle property instead.")]
        public bool Border
        {
            get
            {
                return BorderStyle != BorderStyle.None;
            }
            set
            {
                // true maps to FixedSingle and false to None.
                this.BorderStyle = (value ? BorderStyle.FixedSingle : BorderStyle.None);
            }
        }
        #endregion

        #region FullRowSelect
        /// <summary>
        /// Gets/Sets whether a whole row should be selected when cell reference is changed
        /// </summary>
        [Category("Behavior"), DefaultValue(false)]
        [Description("If true, always selects full row.")]
        public bool FullRowSelect
        {
            get
            {
                return m_bFullRowSelect;
            }

            set
            {
                if (value != m_bFullRowSelect)
                {
                    m_bFullRowSelect = value;
                    UpdateLayout();
                }
            }
        }
        #endregion

        #region FreeSpaceWidth
        /// <summary>
        /// Gets/Sets tell the grid how much space behind the width of the involved columns
        /// to show without adding horizontal scrolling.
        /// </summary>
        [Category("Display"), DefaultValue(0)]
        [Description("Amount of free scrollable space (in pixels) behind the right edge of SmartGrid")]
        public int FreeSpaceWidth
        {
            get
            {
                return m_cxFreeSpaceWidth;
            }

            set
            {
                // Negative values are clamped to 0; the extra pixels are added to the grid width
                // in ComputeScrollVisibility and to the horizontal maximum in ScrollHUpdate.
                if (value < 0)
                {
                    m_cxFreeSpaceWidth = 0;
                }
                else
                {
                    m_cxFreeSpaceWidth = value;
                }

                // The scroll visibility is recomputed at once instead of waiting for the next
                // paint.
                m_bHScrollBarNeedsUpdating = true;
                ComputeScrollVisibility();
            }
        }
        #endregion

        #region RightToLeft
        /// <summary>
        /// Mirrors the layout; the vertical bar moves with it unless ScrollVAlign pins it, and
        /// ScrollHPos reads and writes a mirrored value.
        /// </summary>
        [Category("Appearance"), DefaultValue(false),
        Localizable(true)]
        [Description("Indicating whether control's elements are aligned to support right-to-left locales.")]
        public bool RightToLeft
        {
            get
            {
                return m_rightToLeft;
            }

            set
            {
                if (m_rightToLeft != value)
                {
                    m_rightToLeft = value;

                    // A visible vertical bar may change sides, so its bounds are recomputed and
                    // both ranges flagged.
                    if (ScrollVVisible)
                    {
                        ScrollVSetBounds();
                        m_bVScrollBarNeedsUpdating = true;
                        m_bHScrollBarNeedsUpdating = true;
                    }

                    UpdateLayout();
                }
            }
        }

        /// <summary>
        /// Default follows RightToLeft; otherwise only an explicit Left alignment puts the bar on
        /// the left.
        /// </summary>
        internal bool RightToLeftVScroll
        {
            get
            {
                if (ScrollVAlign == ScrollAlign.Default) 
                    return RightToLeft;
                return (this.ScrollVAlign == ScrollAlign.Left);
            }
        }
        #endregion

        #region ShowToolTips
        /// <summary>
        /// Flag read during drawing, which registers tooltip areas through AddTooltipArea.
        /// </summary>
        [Category("ToolTips"), DefaultValue(false)]
        [Description("Allow ToolTips for long text.")]
        public bool ShowToolTips
        {
            get
            {
                return m_showToolTips;
            }

            set
            {
                if (value != m_showToolTips)
                {
                    m_showToolTips = value;
                    UpdateLayout();
                }
            }
        }
        #endregion

        #region ToolTipType
        [Category("ToolTips")]
        [Description("Determines how the ToolTip is drawn in TextCell.")]
        public ToolTipType ToolTipType
        {
            get
            {
                return m_ToolTipType;
            }

            set
            {
                if (value != m_ToolTipType)
                {
                    m_ToolTipType = value;
                    UpdateLayout();
                }
            }
        }

        /// <summary>
        /// Keeps the default Dynamic value out of designer code.
        /// </summary>
        protected virtual bool ShouldSerializeToolTipType()
        {
            return (this.m_ToolTipType != ToolTipType.Dynamic);
        }
        #endregion

        #region TooltipForeColor
        /// <summary>
        /// Gets or sets the color of tooltip fore color.
        /// </summary>
        [Category("ToolTips"), DefaultValue(typeof(Color), "InfoText")]
        [Description("The color of tooltip fore color.")]
        public Color TooltipForeColor
        {
            get
            {
                return m_TooltipForeColor;
            }
            set
            {
                if (!m_TooltipForeColor.Equals(value))
                {
                    //in ToolTip the code that deals with empty
                    //color doesn't work so we use InfoText.
                    if (value.IsEmpty) 
                        value = SystemColors.InfoText;
                    m_TooltipForeColor = value;
                    // A tooltip that already exists is recoloured at once; one created later takes
                    // the color in ShowToolTip.
                    if (m_ToolTip != null)
                        m_ToolTip.ForeColor = value;
                    UpdateLayout();
                }
            }
        }
        #endregion

        #region TooltipBackColor
        /// <summary>
        /// Gets or sets the color of tooltip back color.
        /// </summary>
        [Category("ToolTips"), DefaultValue(typeof(Color), "Info")]
        [Description("The color of tooltip back color.")]
        public Color TooltipBackColor
        {
            get
            {
                return m_TooltipBackColor;
            }
            set
            {
                if (!m_TooltipBackColor.Equals(value))
                {
                    //in ToolTip the code that deals with empty
                    //color doesn't work so we use Info.
                    if (value.IsEmpty) 
                        value = SystemColors.Info;
                    m_TooltipBackColor = value;
                    if (m_ToolTip != null)
                        m_ToolTip.BackColor = value;
                    UpdateLayout();
                }
            }
        }
        #endregion

        #region CustomizeCellMode
        /// <summary>
        /// Backing field of CustomizeCellMode; SetChangeLocal raises CustomizeCell only while it is
        /// Change.
        /// </summary>
        CustomizeCellMode m_customizeCellMode;
        [Category("CustomizeCell")]
        [Description("Specify the beviour of CustomizeCell event.")]
        public CustomizeCellMode CustomizeCellMode
        {
            get
            {
                return m_customizeCellMode;
            }

            set
            {
                if (value != m_customizeCellMode)
                {
                    m_customizeCellMode = value;
                    UpdateLayout();
                }
            }
        }

        protected virtual bool ShouldSerializeCustomizeCellMode()
        {
            return (this.m_customizeCellMode != CustomizeCellMode.Change);
        }
        #endregion

        #region AlternatingBackColor
        /// <summary>
        /// Gets/Sets the default alternating background color
        /// </summary>
        [Category("Colors"), DefaultValue(typeof(Color), "Window")]
        [Description("Default background color of alternating rows.")]
        public Color AlternatingBackColor
        {
            get
            {
                return m_Colors[1];
            }

            set
            {
                if (m_Colors[1] != value)
                {
                    m_Colors[1] = value;
                    UpdateLayout();
                }
            }
        }
        #endregion

        #region BackColor
        /// <summary>
        /// Gets/Sets the default background color
        /// </summary>
        [Category("Colors"), DefaultValue(typeof(Color), "Window")]
        [Description("Default background color of rows.")]
        public Color BackColor
        {
            // Declared without override, so it hides Control.BackColor; code that holds the grid
            // as a Control reads the base property, not m_Colors[0].
            get
            {
                return m_Colors[0];
            }

            set
            {
                if (m_Colors[0] != value)
                {
                    m_Colors[0] = value;
                    UpdateLayout();
                }
            }
        }
        #endregion

        #region HeaderBackColor
        /// <summary>
        /// Gets/Sets background color of the header
        /// </summary>
        [Category("Colors"), DefaultValue(typeof(Color), "Control")]
        [Description("Background color of the header.")]
        public Color HeaderBackColor
        {
            get
            {
                return m_Colors[3];
            }

            set
            {
                if (m_Colors[3] != value)
                {
                    m_Colors[3] = value;
                    UpdateLayout();
                }
            }
        }
        #endregion

        #region SelectionBackColor
        /// <summary>
        /// Gets/Sets background color of the selected row/cell
        /// </summary>
        [Category("Colors"), DefaultValue(typeof(Color), "Highlight")]
        [Description("Background color of the selected row/cell.")]
        public Color SelectionBackColor
        {
            get
            {
                return m_Colors[2];
            }

            set
            {
                if (m_Colors[2] != value)
                {
                    m_Colors[2] = value;
                    UpdateLayout();
                }
            }
        }
        #endregion

        #region AlternatingForeColor
        /// <summary>
        /// Gets/Sets the default alternating foreground color
        /// </summary>
        [Category("Colors"), DefaultValue(typeof(Color), "WindowText")]
        [Description("Default background color of alternating rows.")]
        public Color AlternatingForeColor
        {
            get
            {
                return m_Colors[5]; 
            }

            set
            {
                if (m_Colors[5] != value)
                {
                    m_Colors[5] = value;
                    UpdateLayout();
                }
            }
        }
        #endregion

        #region ForeColor
        /// <summary>
        /// Gets/Sets the default foreground color
        /// </summary>
        [Category("Colors"), DefaultValue(typeof(Color), "WindowText")]
        [Description("Default background color of rows.")]
        public Color ForeColor
        {
            // Also hides Control.ForeColor rather than overriding it; only references typed as
            // SmartGrid reach m_Colors[4].
            get
            {
                return m_Colors[4];
            }

            set
            {
                if (m_Colors[4] != value)
                {
                    m_Colors[4] = value;
                    UpdateLayout();
                }
            }
        }
        #endregion

        #region HeaderForeColor
        /// <summary>
        /// Gets/Sets foreground color of the header
        /// </summary>
        [Category("Colors"), DefaultValue(typeof(Color), "ControlText")]
        [Description("Background color of the header.")]
        public Color HeaderForeColor
        {
            get
            {
                return m_Colors[7];
            }

            set
            {
                if (m_Colors[7] != value)
                {
                    m_Colors[7] = value;
                    UpdateLayout();
                }
            }
        }
        #endregion

        #region SelectionForeColor
        /// <summary>
        /// Gets/Sets foreground color of the selected row/cell
        /// </summary>
        [Category("Colors"), DefaultValue(typeof(Color), "HighlightText")]
        [Description("Background color of the selected row/cell.")]
        public Color SelectionForeColor
        {
            get
            {
                return m_Colors[6];
            }

            set
            {
                if (m_Colors[6] != value)
                {
                    m_Colors[6] = value;
                    UpdateLayout();
                }
            }
        }
        #endregion

        #region BackgroundColor
        /// <summary>
        /// Sets/Gets background color of SmartGrid control
        /// </summary>
        [Category("Colors"), DefaultValue(typeof(Color), "AppWorkspace")]
        [Description("Indicates background color of SmartGrid control.")]
        public Color BackgroundColor
        {
            get
            {
                return m_Colors[8];
            }

            set
            {
                if (m_Colors[8] != value)
                {
                    m_Colors[8] = value;
                    UpdateLayout();
                }
            }
        }
        #endregion

        #region GridLineColor
        /// <summary>
        /// Gets/Sets the color of the gridlines
        /// </summary>
        [Category("Colors"), DefaultValue(typeof(Color), "Gray")]
        [Description("Color of the gridlines.")]
        public Color GridLineColor
        {
            get
            {
                return m_Colors[9];
            }

            set
            {
                if (m_Colors[9] != value)
                {
                    m_Colors[9] = value;
                    UpdateLayout();
                }
            }
        }
        #endregion

        #region HeaderGridLineColor
        /// <summary>
        /// Gets/Sets header gridline color
        /// </summary>
        [Category("Colors"), DefaultValue(typeof(Color), "Black")]
        [Description("Color of the header gridlines.")]
        public Color HeaderGridLineColor
        {
            get
            {
                return m_Colors[11];
            }
            set
            {
                if (m_Colors[11] != value)
                {
                    m_Colors[11] = value;
                    UpdateLayout();
                }
            }
        }
        #endregion

        #region HeaderVistaStyle
        private bool m_headerVistaStyle;

        [DefaultValue(false), Category("Vista Style")]
        [Description("Specify whether to use Vista-Style for the header.")]
        public bool HeaderVistaStyle
        {
            get
            {
                return m_headerVistaStyle;
            }

            set
            {
                if (m_headerVistaStyle != value)
                {
                    m_headerVistaStyle = value;
                    UpdateLayout();
                }
            }
        }
        #endregion

        #region SelectionVistaStyle
        private bool m_selectionVistaStyle;

        [Category("Vista Style"), DefaultValue(false)]
        [Description("Specify whether to use Vista-Style for the selection.")]
        public bool SelectionVistaStyle
        {
            get
            {
                return m_selectionVistaStyle;
            }

            set
            {
                if (m_selectionVistaStyle != value)
                {
                    m_selectionVistaStyle = value;
                    UpdateLayout();
                }
            }
        }
        #endregion

        #region DoubleBuffered
        /// <summary>
        /// Each instance holding true keeps one reference on the shared back buffer.
        /// </summary>
        bool m_doubleBuffered = true;

        /// <summary>
        /// Controls whether double buffering is used during paint operations.
        /// </summary>
        [Category("Behavior"), DefaultValue(true)]
        [Description("Indicates whether the control will be double buffered.")]
        public bool DoubleBuffered
        {
            get
            {
                return this.m_doubleBuffered;
            }

            set
            {
                if (this.m_doubleBuffered != value)
                {
                    this.m_doubleBuffered = value;

                    // Turning buffering on or off takes or returns this grid's reference, so the
                    // count stays balanced with the check in Dispose.
                    if (value)
                    {
                        BackBufferManager.AddRef();
                    }
                    else
                    {
                        BackBufferManager.Release();
                    }

                    // Only an invalidate is needed; OnPaint decides per paint whether to draw into
                    // the buffer or directly.
                    Invalidate();
                }
            }
        }
        #endregion

        #region CalculateClientRect
        /// <summary>
        /// Calculates the client rectangle according to the BorderStyle
        /// </summary>
        /// <seealso cref="Renvaren.Controls.SmartGrid.SmartGrid.BorderStyle"/>
        protected internal virtual Rectangle CalculateClientRect()
        {
            // Insets the client area by the border pen width when a border is shown: a 200x100
            // client with a 1 px border gives (1, 1, 198, 98).
            int w = (this.BorderStyle == BorderStyle.None) ? 0 : (int)m_borderPen.Width;
            Rectangle rect = ClientRectangle;
            rect.Inflate(-w, -w);
            return rect;
        }
        #endregion

        #region Reload
        /// <summary>
        /// Reload all the data fom the database.
        /// </summary>
        public void Reload()
        {
            // A reload never creates columns; it reuses the columns already defined.
            LoadData(false);
        }
        #endregion

        #region LoadData
        /// <summary>
        /// Reads the data from the database.
        /// </summary>
        /// <param name="bCreateColumns">Create columns for each of the columns from the database table/view</param>
        public void LoadData(bool bCreateColumns)
        {
            try
            {
                // The whole load runs inside an init block so adding rows does not relayout after
                // each row; the outer finally always balances it, even on the early return.
                BeginInit();
               // Old rows are cleared before the connector is reopened, so a failed Open leaves
               // the grid empty.
               m_colRows.Clear();
               try
               {
                   // A reader left open by an earlier delayed load is closed before the command
                   // runs again.
                   CloseConnector();
                   
                        // A failed Open ends the load quietly, and the column creation below is
                        // skipped too.
                        if (!m_dbConnector.Open())
                        {
                            return;
                        }

                        // The field mapping is kept for LoadDataChunk, DoDelayLoad,
                        // LoadAdditionalRows and the column creation below.
                        m_mapLast = m_dbConnector.Mapping;
                        // With -1, the test !(m_iInsertIndex > m_colRows.Count) is always true, so
                        // the chunk calls receive DelayLoad unchanged.
                        m_iInsertIndex = -1;
                        // LoadDataChunk returns true when the reader is exhausted, which closes
                        // the connector; false means it stopped because the view was full, and the
                        // reader stays open for later delayed loading.
                        if (LoadDataChunk(this.DelayLoad && !(m_iInsertIndex > m_colRows.Count), -1))
                        {
                            // When the first chunk stopped early a second chunk is read at once,
                            // so a delayed load starts with about two screens of rows.
                            CloseConnector();
                        }
                        else if (LoadDataChunk(this.DelayLoad && !(m_iInsertIndex > m_colRows.Count), -1))
                        {
                            // If the second chunk also stops early the connector stays open and
                            // DoDelayLoad continues from there.
                            CloseConnector();
                        }
               }
               catch (Exception ex)
               {
                   // The reader is closed before the exception propagates, so a failed load never
                   // leaves it open.
                   CloseConnector();
                   throw ex;
               }
               finally
               {
                   // Runs after every load attempt, including failed ones.
                   GC.Collect();
               }

               // One column per mapped field, with the field name used both as header text and as
               // data member, each DefaultColumnWidth wide.
               if (bCreateColumns)
               {
                   foreach (string s in m_mapLast.Names)
                   {
                       m_colColumns.Add(new Column(DefaultColumnWidth, s, s));
                   }
               }
            }
            finally
            {
                EndInit();
            }
        }

        /// <summary>
        /// Raises RowAdding for the next index and appends e.Row unless the handler cancelled; the
        /// return value is Cancel, so true means the handler has no more rows.
        /// </summary>
        bool AddRowManually()
        {
            int index = m_colRows.Count;
            RowAddingEventArgs e = new RowAddingEventArgs(index);
            OnRowAdding(e);
            if (e.Row != null && e.Cancel == false)
            {
                m_colRows.Add(e.Row);
            }
            return e.Cancel;
        }

        /// <summary>
        /// Loads the rows through the RowAdding event, all at once or on demand when DelayLoad is set.
        /// </summary>
        public void LoadDataManually()
        {

            // Rows come only from RowAdding here, so a missing handler is rejected up front.
            if (this.m_rowAdding == null)
                throw new InvalidOperationException("RowAdding event does not have a handler.");

            // Without DelayLoad the loop calls RowAdding until a handler sets Cancel, all inside
            // one init block.
            if (DelayLoad == false)
            {
                try
                {
                    BeginInit();
                    while (AddRowManually() == false);
                    
                }
                finally
                {
                    EndInit();
                }
            }
            else
            {
                // With DelayLoad rows are pulled later, as the view needs them, by DoDelayLoad and
                // LoadAdditionalRows.
                m_bManualDataLoading = true; UpdateLayout();
            }
        }
        #endregion

        #region CloseConnector
        /// <summary>
        /// Closes only an open connector, so callers may call it unconditionally.
        /// </summary>
        public void CloseConnector()
        {
            if (m_dbConnector.IsOpen)
            {
                m_dbConnector.Close();
            }
        }
        #endregion

        #region DelayLoad
        /// <summary>
        /// Backing field of DelayLoad, read by every loading path.
        /// </summary>
        bool m_bDelayLoad = false;
        /// <summary>
        /// Gets/Sets the DelayLoad variable.
        /// </summary>
        [DefaultValue(false)]
        [Category("Data")]
        public bool DelayLoad
        {
            get
            {
                return m_bDelayLoad;
            }
            set
            {
                if (m_bDelayLoad != value)
                {
                    m_bDelayLoad = value;
                    // Turning delayed loading off while the reader is still open reads all
                    // remaining rows at once and closes the reader; exceptions during that read
                    // are swallowed.
                    if (m_bDelayLoad == false && m_dbConnector.IsOpen)
                    {
                        try
                        {
                            LoadDataChunk(false, -1);
                        }
                        catch
                        {
                            // nothing to do, cursor will reset the operation if exception occurs
                        }
                        finally
                        {
                            CloseConnector();
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Initialized to -1 and reset to -1 by LoadData; in the shown code it is only compared
        /// against the row count there.
        /// </summary>
        int m_iInsertIndex = -1;
        /// <summary>
        /// Appends rows from the reader until it is exhausted (returns true) or, when bDelay is
        /// set, until the rows fill the control height and the row count exceeds untilRowIndex
        /// (returns false).
        /// </summary>
        private bool LoadDataChunk(bool bDelay, int untilRowIndex)
        {

            // Uses the whole control height, not the client area. With Height 100 and 16 px rows,
            // the 7th row leaves 100 - 112 = -12, and with untilRowIndex -1 the load stops there.
            int height = this.Height;
            while (m_dbConnector.MoveNext())
            {
                Row rw = new Row(this.RowHeight, this.m_dbConnector.Current, this.m_mapLast);
                m_colRows.Add(rw);
                height -= rw.Height;
                
                // The vertical range must grow to cover the rows just added.
                if (bDelay && (height < 0) && (this.m_colRows.Count > untilRowIndex))
                {
                    m_bVScrollBarNeedsUpdating = true;
                    return false;
                }
            }
            return true;
        }
        #endregion

        #region GetStyle
        /// <summary>
        /// Looks up a style by name and falls back to the default header or cell style when the
        /// name is null or unknown, so callers never receive null.
        /// </summary>
        internal Style GetStyle(string name, bool header)
        {
            Style style = null;

            if (name != null)
            {
                style = m_colStyles[name];
            }
            
            if (style == null)
            {
                if (header)
                {
                    style = m_DefaultHeaderStyle;
                }
                else
                {
                    style = m_DefaultStyle;
                }
            }

            return style;
        }
        #endregion

        #region Events
        #region RowAdding
        /// <summary>
        /// Every event below stores its delegate in a private field and raises it through an On...
        /// method that checks the field for null.
        /// </summary>
        RowAddingEventHandler m_rowAdding;
        [Category("Action")]
        public event RowAddingEventHandler RowAdding
        {
            // Synchronized accessors lock on the grid instance while handlers are added or
            // removed.
            [MethodImplAttribute(MethodImplOptions.Synchronized)]
            add
            {
                this.m_rowAdding += value;
            }
            [MethodImplAttribute(MethodImplOptions.Synchronized)]
            remove
            {
                this.m_rowAdding -= value;
            }
        }
        #endregion

        #region ColumnResize
        ColumnResizeHandler m_columnResize;
        [Category("Action")]
        public event ColumnResizeHandler ColumnResize
        {
            [MethodImplAttribute(MethodImplOptions.Synchronized)]
            add
            {
                m_columnResize += value;
            }
            [MethodImplAttribute(MethodImplOptions.Synchronized)]
            remove
            {
                m_columnResize -= value;
            }
        }

        /// <summary>
        /// Column offsets are recomputed first because ScrollHUpdate reads them to size the
        /// horizontal range.
        /// </summary>
        protected internal virtual void OnColumnResize(ColumnResizeEventArgs e)
        {
            Columns.UpdateColumnDistances();
            
            // The current position is reapplied, clamped to the new range.
            ScrollHUpdate(ScrollHPos);
            m_bHScrollBarNeedsUpdating = m_bVScrollBarNeedsUpdating = true;

            if (this.m_columnResize != null) 
                this.m_columnResize(this, e);
        
            // Inside OnPaint the change is only recorded; Validate's relayout loop picks up
            // m_bLayoutChanged instead of resizing again while painting.
            if (m_bIsPainted)
            {
                m_bLayoutChanged = true;
                return;
            }

            // The guard stops auto sizing from restarting when its own width changes raise this
            // method again.
            if (!m_bIsAutoResizing)
            {
                AutoResizeColumns();
                RecalculateAutoRows();
                AutoResizeRows();
                // The auto sizing paths end in EndInit or OnRowsChanged, which already call
                // UpdateLayout, so an explicit relayout is needed only when neither is active.
                if (!m_autoSizeColumnSet && !m_autoSizeRowSet)
                {
                    UpdateLayout();
                }
            }
        }
        #endregion

        #region RowResize
        RowResizeHandler m_rowResize;
        [Category("Action")]
        public event RowResizeHandler RowResize
        {
            [MethodImplAttribute(MethodImplOptions.Synchronized)]
            add
            {
                m_rowResize += value;
            }
            [MethodImplAttribute(MethodImplOptions.Synchronized)]
            remove
            {
                m_rowResize -= value;
            }
        }

        /// <summary>
        /// A row height change changes the vertical range; during painting the relayout is left to
        /// Validate.
        /// </summary>
        protected internal virtual void OnRowResize(RowResizeEventArgs e)
        {
            this.m_bVScrollBarNeedsUpdating = true;

            if (m_rowResize != null) m_rowResize(this, e);
        
            if (m_bIsPainted)
            {
                m_bLayoutChanged = true;
            }
        }
        #endregion

        #region ColumnDrag
        ColumnDragHandler m_columnDrag;
        [Category("Action")]
        public event ColumnDragHandler ColumnDrag
        {
            [MethodImplAttribute(MethodImplOptions.Synchronized)]
            add
            {
                m_columnDrag += value;
            }
            [MethodImplAttribute(MethodImplOptions.Synchronized)]
            remove
            {
                m_columnDrag -= value;
            }
        }

        protected internal  virtual void OnColumnDrag(ColumnDragEventArgs e)
        {
            if (m_columnDrag != null) m_columnDrag(this, e);
        }
        #endregion

        #region Scroll
        ScrollEventHandler m_scroll;
        [Category("Action")]
        public event ScrollEventHandler Scroll
        {
            [MethodImplAttribute(MethodImplOptions.Synchronized)]
            add
            {
                m_scroll += value;
            }
            [MethodImplAttribute(MethodImplOptions.Synchronized)]
            remove
            {
                m_scroll -= value;
            }
        }
        protected virtual void OnScroll(ScrollEventArgs e)
        {
            if (m_scroll != null) m_scroll(this, e);
        }

        /// <summary>
        /// Raised by ScrollVisible whenever one of the bar wrappers reports a visibility change.
        /// </summary>
        ScrollEventHandler m_scrollVisibleChanged;
        [Category("Layout")]
        public event ScrollEventHandler ScrollVisibleChanged
        {
            [MethodImplAttribute(MethodImplOptions.Synchronized)]
            add
            {
                m_scrollVisibleChanged += value;
            }
            [MethodImplAttribute(MethodImplOptions.Synchronized)]
            remove
            {
                m_scrollVisibleChanged -= value;
            }
        }
        protected virtual void OnScrollVisibleChanged(ScrollEventArgs e)
        {
            if (m_scrollVisibleChanged != null) m_scrollVisibleChanged(this, e);
        }

        #endregion

        #region CustomizeCell
        CustomizeCellHandler m_customizeCell;
        [Category("Action")]
        public event CustomizeCellHandler CustomizeCell
        {
            [MethodImplAttribute(MethodImplOptions.Synchronized)]
            add
            {
                m_customizeCell += value;
            }
            [MethodImplAttribute(MethodImplOptions.Synchronized)]
            remove
            {
                m_customizeCell -= value;
            }
        }

        /// <summary>
        /// Raised from SetChangeLocal for customizable cells while CustomizeCellMode is Change.
        /// </summary>
        protected internal   virtual void OnCustomizeCell(CustomizeCellEventArgs e)
        {
            if (m_customizeCell != null) m_customizeCell(this, e);
        }
        #endregion

        #region Virtual mode specific events

        /// <summary>
        /// Raised by AddRowManually; the handler supplies the row through e.Row or stops loading
        /// through e.Cancel.
        /// </summary>
        protected virtual void OnRowAdding(RowAddingEventArgs e)
        {
            if (m_rowAdding != null) m_rowAdding(this, e);
        }
        #endregion

        #region Clicks
        // Summary:
        //     Occurs when the user clicks in a normal cell.
        CellClickHandler m_cellClick;
        public event CellClickHandler CellClick
        {
            [MethodImplAttribute(MethodImplOptions.Synchronized)]
            add
            {
                m_cellClick += value;
            }
            [MethodImplAttribute(MethodImplOptions.Synchronized)]
            remove
            {
                m_cellClick -= value;
            }
        }

        // Summary:
        //     Occurs when the user clicks in a header cell.
        CellClickHandler m_headerClick;
        public event CellClickHandler HeaderClick
        {
            [MethodImplAttribute(MethodImplOptions.Synchronized)]
            add
            {
                m_headerClick += value;
            }
            [MethodImplAttribute(MethodImplOptions.Synchronized)]
            remove
            {
                m_headerClick -= value;
            }
        }
        #endregion

        #region TextBoxEdit
        TextBoxEditHandler m_textBoxEdit;
        [Category("Action")]
        public event TextBoxEditHandler TextBoxEdit
        {
            [MethodImplAttribute(MethodImplOptions.Synchronized)]
            add
            {
                m_textBoxEdit += value;
            }
            [MethodImplAttribute(MethodImplOptions.Synchronized)]
            remove
            {
                m_textBoxEdit -= value;
            }
        }
        protected virtual void OnTextBoxEdit(TextBoxEditEventArgs e)
        {
            if (m_textBoxEdit != null) m_textBoxEdit(this, e);
        }
        #endregion

        #region CheckBoxEdit
        CheckBoxEditHandler m_checkBoxEdit;
        [Category("Action")]
        public event CheckBoxEditHandler CheckBoxEdit
        {
            [MethodImplAttribute(MethodImplOptions.Synchronized)]
            add
            {
                m_checkBoxEdit += value;
            }
            [MethodImplAttribute(MethodImplOptions.Synchronized)]
            remove
            {
                m_checkBoxEdit -= value;
            }
        }
        protected virtual void OnCheckBoxEdit(CheckBoxEditEventArgs e)
        {
            if (m_checkBoxEdit != null) m_checkBoxEdit(this, e);
        }
        #endregion

        #region CustomEdit
        CustomEditHandler m_beforeCustomEdit;
        [Category("Action")]
        public event CustomEditHandler BeforeCustomEdit
        {
            [MethodImplAttribute(MethodImplOptions.Synchronized)]
            add
            {
                m_beforeCustomEdit += value;
            }
            [MethodImplAttribute(MethodImplOptions.Synchronized)]
            remove
            {
                m_beforeCustomEdit -= value;
            }
        }

        protected virtual void OnBeforeCustomEdit(CustomEditEventArgs e)
        {
            if (m_beforeCustomEdit != null) m_beforeCustomEdit(this, e);
        }

        CustomEditHandler m_afterCustomEdit;
        [Category("Action")]
        public event CustomEditHandler AfterCustomEdit
        {
            [MethodImplAttribute(MethodImplOptions.Synchronized)]
            add
            {
                m_afterCustomEdit += value;
            }
            [MethodImplAttribute(MethodImplOptions.Synchronized)]
            remove
            {
                m_afterCustomEdit -= value;
            }
        }

        protected virtual void OnAfterCustomEdit(CustomEditEventArgs e)
        {
            if (m_afterCustomEdit != null) m_afterCustomEdit(this, e);
        }
        #endregion
        #endregion

        #region GetColor
        /// <summary>
        /// Direct index into m_Colors, so colorIndex must be 0 through 12.
        /// </summary>
        internal Color GetColor(int colorIndex)
        {
            return m_Colors[colorIndex];
        }
        #endregion

        #region SelectedCell
        /// <summary>
        /// Gets currently active cell.
        /// </summary>
        [Browsable(false)]
        public Cell SelectedCell
        {
            get
            {
                // The active indexes, which are -1 when nothing is active, are passed straight to
                // the cell collection; null is returned only after Dispose.
                if (m_colCells != null)
                {
                    return m_colCells[m_activeRowIndex, m_activeColumnIndex];
                }
                return null;
            }
        }
        #endregion
        #region ActiveRowIndex
        /// <summary>
        /// Gets or sets the index of the row that is currently active.
        /// </summary>
        [Browsable(false)]
        public int ActiveRowIndex
        {
            get
            {
                return m_activeRowIndex;
            }

            set
            {
                // Assigning the current index does nothing.
                if (value != m_activeRowIndex)
                {
                    // try to load the data dynamically, until the value is loaded or we run out of sources
                    if (this.DelayLoad)
                    {
                        // With DelayLoad, rows are loaded chunk by chunk until the requested index
                        // exists or no source has more rows.
                        while (value >= m_colRows.Count)
                        {
                            if (DoDelayLoad(value) == false)
                            {
                                break;
                            }
                        }
                    }

                    // verify value
                    if (value >= m_colRows.Count)
                    {
                        // A row beyond the loaded rows is rejected; negative values such as -1
                        // pass through to ActivateCell.
                        throw new ArgumentOutOfRangeException("value", "There are not so many rows in the collection.");
                    }

                    // Keeps the current column and goes through the normal selection path,
                    // including SelectionChanging and ending any open edit.
                    ActivateCell(value, m_activeColumnIndex);
                }
            }
        }
        #endregion
        #region ActiveColumnIndex
        /// <summary>
        /// Gets or sets the index of the column that is currently active.
        /// </summary>
        [Browsable(false)]
        public int ActiveColumnIndex
        {
            get
            {
                return m_activeColumnIndex;
            }

            set
            {
                // No range check or equality shortcut; ActivateCell does the comparison.
                ActivateCell(m_activeRowIndex, value);
            }
        }
        #endregion
        #region SelectionChanged
        EventHandler m_selectionChanged;
        public event EventHandler SelectionChanged
        {
            [MethodImplAttribute(MethodImplOptions.Synchronized)]
            add
            {
                m_selectionChanged += value;
            }
            [MethodImplAttribute(MethodImplOptions.Synchronized)]
            remove
            {
                m_selectionChanged -= value;
            }
        }
        /// <summary>
        /// Called when SelectionChanged event is fired
        /// </summary>
        /// <param name="e">The event arguments</param>
        protected virtual void OnSelectionChanged(EventArgs e)
        {
            if (m_selectionChanged != null) m_selectionChanged(this, e);
        }
        #endregion

        #region SelectionChanging
        /// <summary>
        /// Handlers may set Cancel; ActivateCell raises it before ending any edit, so a cancelled
        /// change leaves the edit open.
        /// </summary>
        SelectionChangingHandler m_selectionChanging;
        public event SelectionChangingHandler SelectionChanging
        {
            [MethodImplAttribute(MethodImplOptions.Synchronized)]
            add
            {
                m_selectionChanging += value;
            }
            [MethodImplAttribute(MethodImplOptions.Synchronized)]
            remove
            {
                m_selectionChanging -= value;
            }
        }
        /// <summary>
        /// Called when SelectionChanging event is fired
        /// </summary>
        /// <param name="e">The event arguments</param>
        protected virtual void OnSelectionChanging(SelectionChangingEventArgs e)
        {
            if (m_selectionChanging != null) m_selectionChanging(this, e);
        }
        #endregion

        #region Active Cell Activation
        /// <summary>
        /// A null cell clears the active position by activating (-1, -1).
        /// </summary>
        private void ActivateCell(Cell cell)
        {
            if (cell != null)
            {
                ActivateCell(cell.RowIndex, cell.ColumnIndex);
            }
            else
            {
                ActivateCell(-1, -1);
            }
        }

        /// <summary>
        /// Flips a checkbox cell inside an edit session on the bound item when the current list
        /// item supports IEditableObject; CheckBoxEdit may cancel the flip.
        /// </summary>
        private void ToggleCheck(CheckBoxCell c)
        {
            Column column = c.Column;
            if (column.CellEdit == CellEditType.CheckBox)
            {
                System.ComponentModel.IEditableObject edit = null;
                // The current item of the bound list is the one being edited because ActivateCell
                // moved the CurrencyManager position to the active row.
                if (DataSource != null && BindingContext.Contains(DataSource))
                {
                    edit = BindingContext[DataSource].Current as System.ComponentModel.IEditableObject;
                }
                if (edit != null)
                {
                    edit.BeginEdit();
                }
                // The current state is read from the data, so any value that IsDataChecked accepts
                // can be toggled.
                bool state = CheckBoxCell.IsDataChecked(c.Data);
                CheckBoxEditEventArgs ea = new CheckBoxEditEventArgs(state);
                OnCheckBoxEdit(ea);
                // The new value is the negation of ea.OldState converted back to the data's own
                // type: Int32 data of 1 reads as checked, becomes false, and Convert.ChangeType
                // stores 0.
                if (!ea.Cancel)
                {
                    try
                    {
                        if (c.Data != null)
                        {
                            // Null data has no type to convert to, so it receives a plain bool.
                            Type t = c.Data.GetType();
                            c.Data = Convert.ChangeType(!ea.OldState, t, CultureInfo.CurrentCulture);
                        }
                        else
                        {
                            c.Data = !ea.OldState;
                        }
                    }
                    catch
                    {
                        // A type that cannot take a bool gets the bool itself.
                        c.Data = !ea.OldState;
                    }
                }
                if (edit != null)
                {
                    edit.EndEdit();
                }

            }
        }

        /// <summary>
        /// Public entry point; with isInternal false the column's EditMode is not checked.
        /// </summary>
        public void EditSelectedCell()
        {
            this.EditSelectedCell(false, false);
        }
        /// <summary>
        /// isInternal marks calls from navigation and clicks, which respect the column's EditMode;
        /// activate marks calls from ActivateCell, which only open Auto editors and never toggle
        /// checkboxes.
        /// </summary>
        internal void EditSelectedCell(bool isInternal, bool activate)
        {
            Cell cell = this.SelectedCell;
            // Internal calls never edit columns whose EditMode is None.
            if (isInternal && cell.Column.EditMode == Renvaren.Controls.SmartGrid.EditMode.None)
            {
                return;
            }
            // On activation checkboxes are skipped; DoOnClick toggles them explicitly, so one
            // click toggles once.
            if (isInternal && activate)
            {
                if (cell is CheckBoxCell) return;
            }
            // OnEnter columns open their editor on Enter or click, not merely because the cell
            // became active.
            if (isInternal && activate && (cell.Column.EditMode == EditMode.OnEnter && (cell is CheckBoxCell) == false))
            {
                return;
            }

            // Both indexes must be valid.
            if (m_activeRowIndex >= 0 && m_activeColumnIndex >= 0)
            {
                // While no edit is open both edited indexes are -1, so any valid active cell
                // passes.
                if (m_nEditedColumn != m_activeColumnIndex && m_nEditedRow != m_activeRowIndex)
                {

                    // Columns with no editor type are not edited, except that checkbox cells can
                    // still be toggled.
                    if (cell.Column.CellEdit != CellEditType.None || cell is CheckBoxCell)
                    {
                        EnsureVisible(m_activeRowIndex, m_activeColumnIndex);

                        // A checkbox toggles immediately and never enters edit mode.
                        if (cell is CheckBoxCell)
                        {
                            ToggleCheck((CheckBoxCell)cell);
                            return;
                        }

                        // The editor is the shared TextBox for TextBox columns and the column's
                        // custom control otherwise.
                        Control editControl = cell.Column.CellEdit == CellEditType.TextBox ? this.EditingTextBox : cell.Column.CellEditCustomControl;
                        // The text is cleared so a BeforeCustomEdit handler can preload its own
                        // text; it is filled from the cell below only if still empty.
                        if (cell.Column.CellEdit == CellEditType.TextBox) editControl.Text = "";
                        CustomEditEventArgs e = new CustomEditEventArgs(cell, editControl);
                        // BeforeCustomEdit can veto the edit before any state changes.
                        OnBeforeCustomEdit(e);
                        if (e.Cancel == false)
                        {
                            m_nEditedRow = m_activeRowIndex;
                            m_nEditedColumn = m_activeColumnIndex;
                            m_bIsInEditMode = true;

                            // The text is the cell data converted with Convert.ToString and fully
                            // selected, so typing replaces it.
                            if (cell.Column.CellEdit == CellEditType.TextBox && editControl.Text == "")
                            {
                                EditingTextBox.Text = Convert.ToString(cell.Data);
                                EditingTextBox.SelectAll();
                            }
                        }
                        else
                        {
                            // A cancelled start leaves the grid out of edit mode.
                            m_bIsInEditMode = false;
                        }

                        // Marks the row for repaint; the editor itself is placed over the cell
                        // during the next paint, by DrawTextBox or DrawControl in
                        // RedrawBackBuffer.
                        SetChangeLocal(SelectedCell, false);
                    }
                }
            }
        }

        #endregion

        /// <summary>
        /// Commits the open edit; returns true when nothing was open or the commit succeeded, and
        /// false when an AfterCustomEdit handler cancelled, which leaves the editor open and
        /// focused.
        /// </summary>
        public bool EndEdit()
        {
            // No open edit counts as success.
            if (m_nEditedColumn < 0 || m_nEditedRow < 0 || !m_bIsInEditMode)
            {
                return true;
            }
            Cell oldcell = null;
            System.ComponentModel.IEditableObject edit = null;
            try
            {
                oldcell = Cells[m_nEditedRow, m_nEditedColumn];
                Column col = Columns[m_nEditedColumn];

                // The current bound item is wrapped in BeginEdit and EndEdit so the write-back is
                // applied as one edit; a cancelled commit calls CancelEdit instead.
                if (DataSource != null && BindingContext.Contains(DataSource))
                {
                    edit = BindingContext[DataSource].Current as System.ComponentModel.IEditableObject;
                }
                if (edit != null)
                {
                    edit.BeginEdit();
                }

                // TextBox commit: AfterCustomEdit can keep the editor open, otherwise TextBoxEdit
                // receives the old and new text.
                if (col.CellEdit == CellEditType.TextBox)
                {
                    CustomEditEventArgs e = new CustomEditEventArgs(oldcell, this.EditingTextBox);
                    OnAfterCustomEdit(e);
                    if (e.Cancel == false)
                    {
                        m_bIsInEditMode = false;
                        // OldText is the cell data converted with Convert.ToString; a handler may
                        // change NewText or set Cancel.
                        TextBoxEditEventArgs e2 = new TextBoxEditEventArgs(Convert.ToString(oldcell.Data), EditingTextBox.Text, oldcell);
                        OnTextBoxEdit(e2);
                        if (e2.Cancel == false)
                        {
                            // Data is written only when the text differs, and the cell receives
                            // the string itself, not a value of its previous type.
                            if (e2.NewText != e2.OldText)
                            {
                                oldcell.Data = e2.NewText;
                            }
                        }
                        // The TextBox is hidden whether or not TextBoxEdit cancelled the write.
                        EditingTextBox.Hide();
                        // With the static AutoFocus on, focus returns to the grid so keyboard
                        // navigation continues there.
                        if (AutoFocus)
                        {
                            Focus();
                        }
                    }
                    else
                    {
                        // A veto rolls back the edit session on the bound item and flags the
                        // cancel for ActivateCell.
                        if (edit != null)
                        {
                            edit.CancelEdit();
                        }
                        // ActivateCell reads this right after its EndEdit call and keeps the
                        // current cell.
                        m_bCancelingEdit = true;
                        EditingTextBox.Focus();
                        return false;
                    }
                }

                // Custom editors follow the same commit and veto pattern without writing any data;
                // their handlers are expected to do that.
                if (col.CellEdit == CellEditType.Custom)
                {
                    Control editControl = col.CellEditCustomControl;
                    if (editControl != null)
                    {
                        // redundant, but leave it here so everything works in CF
                        if (editControl.Visible || m_bIsInEditMode)
                        {
                            CustomEditEventArgs e = new CustomEditEventArgs(oldcell, editControl);
                            OnAfterCustomEdit(e);
                            if (e.Cancel == false)
                            {
                                m_bIsInEditMode = false;
                                editControl.Hide();
                                if (AutoFocus)
                                {
                                    this.Focus();
                                }
                            }
                            else
                            {
                                if (edit != null)
                                {
                                    edit.CancelEdit();
                                }
                                m_bCancelingEdit = true;
                                editControl.Focus();
                                return false;
                            }//end of if not cancel
                        }//end if visible
                    }//end if not null
                }//end if custom edit    
            }
            catch (RowNotInTableException de)
            {
                throw de;
            }
            // Reached after a successful commit or when the edited column has no editor; the edit
            // position is cleared either way.
            m_bIsInEditMode = false;
            m_nEditedColumn = m_nEditedRow = -1;
            // Ends the edit session on the bound item only after the data was written.
            if (edit != null)
            {
                edit.EndEdit();
            }
            return true;
        }
        /// <summary>
        /// Moves the active cell: SelectionChanging may cancel, any open edit is ended, the cell
        /// collection records the new position, the bound list position follows, an Auto editor may
        /// open, the cell is scrolled into view and SelectionChanged is raised.
        /// </summary>
        public void ActivateCell(int rowIndex, int columnIndex)
        {
            int oldRowIndex = m_activeRowIndex;
            int oldColumnIndex = m_activeColumnIndex;
            // check whether new cell is different, editing required -> ends with true
            if (columnIndex != oldColumnIndex || rowIndex != oldRowIndex || Columns[columnIndex].CellEdit == CellEditType.CheckBox)
            {
                // after the next line, its probably too late to cancel the selection change
                SelectionChangingEventArgs e = new SelectionChangingEventArgs(oldRowIndex, oldColumnIndex, rowIndex, columnIndex);
                // Handlers may cancel before anything has changed.
                OnSelectionChanging(e);
                if (e.Cancel) {
                    return;
                }

                // Reset first so only a cancel raised by this EndEdit call stops the move.
                m_bCancelingEdit = false;
                EndEdit();
                // A vetoed commit keeps the old cell active and the editor open.
                if (m_bCancelingEdit)
                {
                    m_bCancelingEdit = false;
                    return;
                }

                {
                    // The code below reads m_activeRowIndex and m_activeColumnIndex after this
                    // call, so it relies on this call to store the new position.
                    m_colCells.ChangeActiveCell(oldRowIndex, oldColumnIndex, rowIndex, columnIndex);
                    // Keeps the CurrencyManager, and controls bound to the same list, on the
                    // selected record; OnListCurrentChanged compares the positions, so this does
                    // not loop back.
                    if (m_listManager != null && this.m_activeRowIndex != -1)
                    {
                        m_listManager.Position = m_activeRowIndex;
                    }
                    // Only an Auto editor opens here; EditSelectedCell with activate set skips
                    // checkboxes and OnEnter columns.
                    if (this.m_activeRowIndex != -1 && this.m_activeColumnIndex != -1) 
                        this.EditSelectedCell(true, true);
                    // Uses the requested indexes, so the cell becomes visible even if it is the
                    // same as before.
                    EnsureVisible(rowIndex, columnIndex);

                    OnSelectionChanged(EventArgs.Empty);
                }
            }
            else
            {
                // Re-selecting the same cell of a non-checkbox column only tries to open an Auto
                // editor again.
                if (m_activeRowIndex != -1 && m_activeColumnIndex != -1) 
                    this.EditSelectedCell(true, true);
            }
        }
        /// <summary>
        /// Stores the active position without events, repainting or ending edits.
        /// </summary>
        internal void SetActiveCellInternal(int rowIndex, int columnIndex)
        {
            m_activeRowIndex = rowIndex;
            m_activeColumnIndex = columnIndex;
        }

        /// <summary>
        /// Sums the heights of the first DockedRows rows that have a positive height, skipping
        /// hidden rows: with two docked rows and heights 16, 0 and 20 the result is 36.
        /// </summary>
        private int GetDockedRowsHeight()
        {
            int rows = DockedRows;

            // Check for trivial cases.
            if (rows <= 0)
            {
                return 0;
            }

            int height = 0;
            int rowHeight = 0;

            // Otherwise, go on as until we reach the end
            for (int i = 0, ic = Rows.Count; i < ic && rows > 0; ++i)
            {
                rowHeight = Rows[i].Height;

                // Rows of height 0 are hidden and are not counted as docked.
                if (rowHeight > 0)
                {
                    height += rowHeight;
                    --rows;
                }
            }

            return height;
        }

        /// <summary>
        /// Width of the fixed band on the left: the row header when shown plus the docked columns,
        /// e.g. a 12 px header and docked widths 75 and 50 give 137.
        /// </summary>
        private int GetDockedColumnsWidth()
        {
            int width = RowHeadersVisible ? RowHeaderWidth : 0;
            int cols = DockedColumns;

            // Check for trivial cases.
            if (cols <= 0)
            {
                return width;
            }

            if (m_colColumns != null)
            {
                for (int i = 0; i < cols && i < m_colColumns.Count; i++)
                {
                    width += m_colColumns[i].Width;
                }
            }

            return width;
        }
        #region EnsureVisible
        /// <summary>
        /// Ensures that the row and column is visible, scrolling of need
        /// </summary>
        /// <param name="rowIndex">Index of the row that has to be visible</param>
        /// <param name="columnIndex">Index of the column that has to be visible</param>
        public void EnsureVisible(int rowIndex, int columnIndex)
        {
            // Nothing to do after Dispose.
            if (m_colCells == null || Rows == null) return;

            // The vertical part runs only for rows that exist and are visible.
            Row r = Rows[rowIndex];
            if (rowIndex >= 0 && r != null && r.Height > 0)
            {
                // As a special case, check, if this is the first visible row: we can scroll then var
                if (rowIndex <= m_colCells.FirstVisibleRowIndex && 
                    Rows.GetVisibleRowsUpTo(rowIndex + 1) > DockedRows)
                {
                    // A row at or above the first scrolled row is made the top row: its scroll
                    // value is the count of visible rows before it minus the docked rows, e.g. row
                    // 5 with one docked row and no hidden rows gives 4.
                    int scrollVDif = Rows.GetVisibleRowsUpTo(rowIndex) - DockedRows;
                    ScrollVPos = scrollVDif;
                }
                else
                {
                    // Otherwise calculate the visible rows amount
                    int height = this.CalculateClientRect().Height;

                    // remove header row height if visible
                    if (ColumnHeadersVisible)
                    {
                        height -= ColumnHeaderHeight;
                    }
                    
                    // nacitat vysku docked riadkov
                    if (this.DockedRows > 0)
                    {
                        height -= this.GetDockedRowsHeight();
                    }
                    
                    if (ScrollHVisible)
                    {
                        height -= ScrollHeight - this.ScrollbarBorder;
                    }

                    // With a header the displayed cell rows start with the header and the docked
                    // rows, so the search begins after them.
                    int firstRowInFocusHasToBeCounted = ColumnHeadersVisible ? DockedRows + 1 : 0;

                    bool lastRowFound = false;
                    int remainingHeight = height;
                    // The last displayed row may be cut off, so it is not counted as fully
                    // visible.
                    for (int i = firstRowInFocusHasToBeCounted, ic = this.Cells.GetLength(0) - 1; i < ic; ++i)
                    {
                        Cell cell = Cells.GetCell(i, 0);
                        if (cell == null) continue;
                        remainingHeight -= cell.Height;
                        // The row fits when the displayed heights up to and including it do not
                        // exceed the free height.
                        if (cell.RowIndex == rowIndex && remainingHeight >= 0)
                        {
                            lastRowFound = true;
                            break;
                        }
                    }

                    if (!lastRowFound && height > 0)
                    {
                        // Calculate the number of rows to scroll to make it visible
                        // the height must be poistive, otherwise the matter would be stuck in an infinite loop
                        int scrollVDif = 0;

                        #region Calculate by what should the grid be scrolled to make it visible
                        // Counts the visible rows between the current end of the view and the
                        // target row; scrolling by that many brings the target near the bottom.
                        for (int i = ScrollVPos + m_colCells.LastVisibleRowIndex; i < Rows.Count && i < rowIndex; i++)
                        {
                            r = Rows[i];
                            if (r != null && r.Height > 0)
                            {
                                scrollVDif++;
                            }
                        }
                        #endregion

                        #region Check if a row or two beneath the specified doesn't stick outside the control
                        // Do not count further when the row becomes the top one and doesn't fit into the area anyway
                        int index = ScrollVPos + scrollVDif + this.DockedRows;
                        // Adds one more row of scrolling for each row, from the new top down to
                        // the target, that no longer fits in the free height, so a tall target row
                        // ends fully visible.
                        if (index != rowIndex || (Rows != null && index < Rows.Count && Rows[index].Height < height))
                        {
                            // Each row that overflows the remaining height adds one row of
                            // scrolling.
                            for (; index <= rowIndex; index++)
                            {
                                r = Rows[index];
                                if (r != null)
                                {
                                    height -= r.Height;
                                }
                                if (height < 0)
                                {
                                    scrollVDif++;
                                }
                            }
                        }
                        #endregion

                        // And finaly, scroll down by the number of rows calculated.
                        ScrollVPos += scrollVDif;
                    }
                }
            }

            // Docked columns never scroll, so only scrollable columns need horizontal adjustment.
            if (columnIndex >= this.DockedColumns)
            {
                #region Check if the column is already visible
                int vScrollBarWidth;
                if (m_vScrollBar != null && ScrollVVisible)
                {
                    vScrollBarWidth = m_vScrollBar.Width;
                }
                else
                {
                    vScrollBarWidth = 0;
                }

                // left and right are the column's edges measured from the first scrollable column,
                // in the same pixel units as ScrollHPos.
                int left = 0;
                for (int i = this.DockedColumns; i < columnIndex; i++)
                {
                    left += Columns[i].Width;
                }
                int right = left + Columns[columnIndex].Width;

                // dockedWidth is the width of the fixed band, which reduces the space left for
                // scrolled columns.
                int dockedWidth = RowHeadersVisible ? this.Columns.HeaderColumn.Width : 0;
                for (int i = 0; i < DockedColumns; i++)
                {
                    dockedWidth += Columns[i].Width;
                }
                #endregion

                // A column starting left of the current position, or wider than the control, is
                // aligned so its left edge is at the scroll origin.
                if (columnIndex >= DockedColumns && ((m_hScrollBar != null && left <= ScrollHPos) || right - left > Width))
                {
                    ScrollHPos = left;
                }
                else if (m_hScrollBar != null && right > ScrollHPos + Width - vScrollBarWidth - dockedWidth)
                {
                    // Otherwise the view scrolls just enough to show the right edge: with Width
                    // 300, a 12 px vertical bar, a 12 px row header and a column spanning 250 to
                    // 325, the position becomes 325 - 300 + 12 + 12 = 49.
                    ScrollHPos = right - Width + vScrollBarWidth + dockedWidth;
                }
            }
        }
        #endregion
        
        #region Touch Scrolling
        /// <summary>
        /// Inertia step after a touch drag is released: applies the remaining momentum to the
        /// chosen axis, decays it, and stops the timer once that axis has none left.
        /// </summary>
        private void OnTouchScrollingTimerTick(object sender, EventArgs e)
        {
            // Bar changes made below are reported to Scroll handlers as TouchScroll.
            m_scrollMode = ScrollMode.TouchScroll;

            if (m_TouchScrollVertical)
            {
                // Vertical momentum is in pixels but the bar counts rows, so it is converted with
                // integer division: 40 px with 16 px rows scrolls 2 rows.
                int rowDiff = m_TouchAutoScrollDiffY / RowHeight;
                // Less than one row of momentum left means the vertical flick ends on this tick.
                if (rowDiff == 0)
                {
                    m_TouchAutoScrollDiffY = 0;
                }

                if (m_vScrollBar != null)
                {
                    // Maximum - LargeChange + 1 is the highest value a scroll bar can reach, so
                    // the new value is clamped to 0 through that.
                    int maximum = m_vScrollBar.Maximum - m_vScrollBar.LargeChange + 1;
                    // Inverse subtracts the momentum, so content follows the finger; the other
                    // direction adds it.
                    int newValue = m_vScrollBar.Value - (m_touchScrollDirection == TouchScrollDirection.Inverse ? rowDiff : -rowDiff);
                    m_vScrollBar.Value = (newValue > 0 ? (newValue < maximum ? newValue : maximum) : 0);
                    // Reaching either end drops the remaining momentum so the flick stops at the
                    // edge.
                    if (m_vScrollBar.Value <= 0 || m_vScrollBar.Value >= maximum)
                    {
                        m_TouchAutoScrollDiffY = 0;
                    }
                }
            }
            else
            {
                // Horizontal momentum is applied in pixels and always subtracted; the direction
                // setting only affects vertical scrolling.
                if (m_hScrollBar != null)
                {
                    int maximum = m_hScrollBar.Maximum - m_hScrollBar.LargeChange + 1;
                    int newValue = m_hScrollBar.Value - m_TouchAutoScrollDiffX;
                    m_hScrollBar.Value = (newValue > 0 ? (newValue < maximum ? newValue : maximum) : 0);
                    if (m_hScrollBar.Value <= 0 || m_hScrollBar.Value >= maximum)
                    {
                        m_TouchAutoScrollDiffX = 0;
                    }
                }
            }
            
            // Each tick moves the momentum toward zero by |momentum| / TouchScrollDecelerate + 1
            // without crossing zero, e.g. -100 becomes -97.
            if (m_TouchAutoScrollDiffY < 0)
            {
                // The clamp below keeps a small negative value from overshooting past zero.
                m_TouchAutoScrollDiffY += (Math.Abs(m_TouchAutoScrollDiffY) / TouchScrollDecelerate) + 1;
                if (m_TouchAutoScrollDiffY > 0) m_TouchAutoScrollDiffY = 0;
            }
            else if (m_TouchAutoScrollDiffY > 0)
            {
                m_TouchAutoScrollDiffY -= (Math.Abs(m_TouchAutoScrollDiffY) / TouchScrollDecelerate) + 1;
                if (m_TouchAutoScrollDiffY < 0) m_TouchAutoScrollDiffY = 0;
            }
            else m_TouchAutoScrollDiffY = 0;

            if (m_TouchAutoScrollDiffX < 0)
            {
                m_TouchAutoScrollDiffX += (Math.Abs(m_TouchAutoScrollDiffX) / TouchScrollDecelerate) + 1;
                if (m_TouchAutoScrollDiffX > 0) m_TouchAutoScrollDiffX = 0;
            }
            else if (m_TouchAutoScrollDiffX > 0)
            {
                m_TouchAutoScrollDiffX -= (Math.Abs(m_TouchAutoScrollDiffX) / TouchScrollDecelerate) + 1;
                if (m_TouchAutoScrollDiffX < 0) m_TouchAutoScrollDiffX = 0;
            }
            else m_TouchAutoScrollDiffX = 0;

            // Only the axis being scrolled decides when the flick ends.
            if ((m_TouchScrollVertical && m_TouchAutoScrollDiffY == 0) || (!m_TouchScrollVertical && m_TouchAutoScrollDiffX == 0))
            {
                if (m_TouchScrollingTimer != null) m_TouchScrollingTimer.Enabled = false;
                m_scrollMode = ScrollMode.TouchScrollEnd;
                // TouchScrollEnd is reported through one final ScrollHandler call so handlers see
                // the end of the gesture.
                ScrollHandler(m_TouchScrollVertical ? (object)m_vScrollBar : (object)m_hScrollBar, EventArgs.Empty);
            }
            // Later bar changes are reported as ordinary scroll bar moves.
            m_scrollMode = ScrollMode.ScrollBar;
        }
        #endregion

        #region Mouse Events
        /// <summary>
        /// One args object reused for every click; its cell is overwritten on the next click, so
        /// handlers that keep it see it change.
        /// </summary>
        private CellEventArgs CellArgs = new CellEventArgs();

        /// <summary>
        /// If not clicked on ColumnHeader, fires the event CellClick.
        /// </summary>
        /// <param name="e">EventArgs</param>
        /// <seealso cref="Renvaren.Controls.SmartGrid.SmartGrid.CellClick" />
        protected override void OnClick(EventArgs e)
        {
            // A click that only closed a tooltip or ended a touch scroll must not select a cell.
            if (m_bShowingToolTip || m_bTouchScrolling) return;
            DoOnClick();
            base.OnClick (e);
        }

        /// <summary>
        /// The double click runs the click logic again, so the second click of a double click
        /// activates and may toggle once more.
        /// </summary>
        protected override void OnDoubleClick(EventArgs e)
        {
            DoOnClick();
            base.OnDoubleClick(e);
        }

        /// <summary>
        /// Activates the clicked cell and raises CellClick or HeaderClick; checkbox cells in
        /// editable columns toggle here and OnEnter columns open their editor.
        /// </summary>
        private void DoOnClick()
        {
            if (this.AutoFocusOnClick)
            {
                this.Focus();
            }
            // Clicks that belong to a divider resize or a column drag in progress are ignored.
            if (this.m_dragDrop == null && this.m_dragDropColumn == null)
            {
                // The position comes from the current cursor position, not from event arguments,
                // converted to client coordinates.
                Point ptDrag = this.PointToClient(System.Windows.Forms.Control.MousePosition);

                // try to select column or row
                Cell cell = m_colCells.GetCellAtPoint(ptDrag.X, ptDrag.Y);
                // Clicks on disabled rows do nothing at all.
                if (cell != null)
                    if (cell.Row.Enabled == false)
                        return;

                // The index check filters cells that do not belong to a loaded row.
                if (cell != null && cell.RowIndex < Rows.Count)
                {
                    // Activation comes first, so handlers of the click events see the clicked cell
                    // as SelectedCell.
                    ActivateCell(cell);

                    CellArgs.m_Cell = cell;

                    if (cell.Header == false)
                    {
                        // OnEnter text and custom columns also open their editor on a click.
                        if (cell.Column.EditMode == EditMode.OnEnter && !(cell is CheckBoxCell))
                        {
                            this.EditSelectedCell(true, false);
                        }
                        // ActivateCell never toggles checkboxes, so the toggle happens only here,
                        // once per click.
                        if ((cell.Column.EditMode != EditMode.None) && (cell is CheckBoxCell))
                        {
                            this.EditSelectedCell(true, false);
                        }
                        OnCellClick(CellArgs);
                    }
                    else
                    {
                        // Header cells never activate an editor; they only raise HeaderClick.
                        OnHeaderClick(CellArgs);
                    }
                }
            }
        }

        #region CellClick
        protected virtual void OnCellClick(CellEventArgs e)
        {
            if (m_cellClick != null) m_cellClick(this, e);
        }
        #endregion
        #region HeaderClick
        protected virtual void OnHeaderClick(CellEventArgs e)
        {
            if (m_headerClick != null) m_headerClick(this, e);
        }
        #endregion

        /// <summary>
        /// Returns true if successful
        /// </summary>
        /// <returns></returns>
        private bool DecrementCellIndex()
        {
            // Steps left to the nearest column with a positive width, skipping hidden columns:
            // from column 3 with column 2 at width 0 it lands on 1. At the left edge nothing
            // changes and false is returned.
            int oIndex = m_activeColumnIndex;

            while ((--oIndex >= 0) && (m_colColumns[oIndex].Width <= 0))
                ;

            if (oIndex < 0)
            {
                oIndex = m_activeColumnIndex;
            }
            else
            {
                ActiveColumnIndex = oIndex;
                return true;
            }
            return false;
        }


        /// <summary>
        /// Returns true if successful
        /// </summary>
        /// <returns></returns>
        private bool IncrementCellIndex()
        {
            // Steps right to the nearest column with a positive width; past the last column
            // nothing changes and false is returned.
            int count = this.Columns.Count;
            int oIndex = m_activeColumnIndex;

            // Zero-width columns are hidden and cannot become active by keyboard.
            while ((++oIndex < count) && (m_colColumns[oIndex].Width <= 0))
                ;

            if (oIndex == count)
            {
                oIndex = m_activeColumnIndex;
            }
            else
            {
                ActiveColumnIndex = oIndex;
                return true;
            }
            return false;
        }

        /// <summary>
        /// Reacts on KeyDown event.
        /// 
        /// Right arrow - moves the active cell one step right
        /// Left arrow - moves the active cell one step left
        /// Down arrow - moves the active cell one step down
        /// Up arrow - moves the active cell one step up
        /// Return - Initiate edit or keeps it if already started
        /// </summary>
        /// <param name="e"></param>
        /// <seealso cref="Renvaren.Controls.SmartGrid.SmartGrid.KeyNavigation" />
        protected override void OnKeyDown(KeyEventArgs e)
        {
            // The base call runs first so a KeyDown handler can set Handled and suppress the
            // grid's own navigation.
            base.OnKeyDown(e);

            // Only while not editing; during an edit the TextBox's key handler does the
            // navigation.
            if (this.KeyNavigation && e.Handled == false && m_bIsInEditMode == false)
            {
                int iIndex;
                bool bChanged = false;
                switch (e.KeyData)
                {
                    // In right-to-left layout the arrow directions are swapped so Left still moves
                    // toward the visual left.
                    case Keys.Left:
                        bChanged = this.RightToLeft ? IncrementCellIndex() : DecrementCellIndex();
                        break;
                    case Keys.Right:
                        bChanged = this.RightToLeft ? DecrementCellIndex() : IncrementCellIndex();
                        break;
                    case Keys.Up:
                        {
                            // Up and Down skip disabled and hidden rows; they stop at the first or
                            // last loaded row rather than loading more.
                            iIndex = this.ActiveRowIndex;
                            while (iIndex > 0)
                            {
                                --iIndex;
                                if (this.Rows[iIndex].Enabled && this.Rows[iIndex].Height > 0)
                                {
                                    ActiveRowIndex = iIndex;
                                    bChanged = true;
                                    break;
                                }
                            }
                        }
                        break;
                    case Keys.Down:
                        {
                            iIndex = this.ActiveRowIndex;
                            // Moves only within loaded rows; unlike the TextBox handler, Down
                            // never triggers delayed loading here.
                            while (iIndex < this.Rows.Count - 1)
                            {
                                ++iIndex;
                                if (this.Rows[iIndex].Enabled && this.Rows[iIndex].Height > 0)
                                {
                                    ActiveRowIndex = iIndex;
                                    bChanged = true;
                                    break;
                                }
                            }
                        }
                        break;
                    case Keys.Enter:
                        {
                            // Enter behaves like a click on the active cell and opens its editor
                            // when the column allows editing.
                            Cell cell = this.SelectedCell;
                            if (cell != null)
                            {
                                this.OnCellClick(new CellEventArgs(cell));
                                if (cell.Column.EditMode != EditMode.None)
                                {
                                    this.EditSelectedCell(true, false);
                                }
                            }
                        }
                        break;
                    default:
                        break;
                }

                // After a move, TextBox and Custom columns in Auto mode open their editor on the
                // new cell.
                if (bChanged)
                {
                    Cell cell = this.SelectedCell;
                    if (cell.Column.CellEdit == CellEditType.Custom || cell.Column.CellEdit == CellEditType.TextBox)
                    {
                        if (cell.Column.EditMode == EditMode.Auto)
                        {
                            this.EditSelectedCell(true, false);
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Makes the arrow keys, Enter and Shift+arrows reach OnKeyDown instead of being consumed
        /// by dialog navigation.
        /// </summary>
        protected override bool IsInputKey(Keys keyData)
        {
            switch (keyData)
            {
                case Keys.Up:
                case Keys.Down:
                case Keys.Left:
                case Keys.Right:
                case Keys.Enter:
                case Keys.Shift | Keys.Left:
                case Keys.Shift | Keys.Up:
                case Keys.Shift | Keys.Right:
                case Keys.Shift | Keys.Down:
                    return true;
                default:
                    return base.IsInputKey(keyData);
            }
        }

        /// <summary>
        /// Reacts on MouseDown event, providing selection of rows with mouse.
        /// </summary>
        /// <param name="e">System.Windows.Forms.MouseEventArgs</param>
        protected override void OnMouseDown(MouseEventArgs e)
        {
            // A press either starts a divider resize or prepares a possible touch scroll or column
            // drag, then shows a press-triggered tooltip.
            base.OnMouseDown(e);

            // DRAGDROP
            m_bMouseDown = true;
            // Any scroll caused by this press counts as an ordinary bar scroll until a touch
            // gesture starts.
            m_scrollMode = ScrollMode.ScrollBar;
            m_bCanColumnDrag = true;
            // The cell collection decides whether the press is on a row or column divider.
            if (AllowResize && m_colCells.BeginResize(e.X, e.Y))
            {
                // Tracks the offset from the press point; Invalidate lets OnPaint draw the resize
                // guide.
                m_dragDrop = new clsDragDrop(e.X, e.Y);
                Invalidate();
                return;
            }
            else
            {
                // Start point for the touch and column drag deltas computed in OnMouseMove.
                m_MousePosition.X = e.X;
                m_MousePosition.Y = e.Y;

                if (m_bEnableTouchScrolling)
                {
                    if (e.Button == MouseButtons.Left)
                    {
                        // A new press stops a running flick; if one was active its end is reported
                        // to Scroll handlers.
                        if (m_bTouchScrolling || (m_TouchScrollingTimer != null && m_TouchScrollingTimer.Enabled))
                        {
                            m_scrollMode = ScrollMode.TouchScrollEnd;
                            ScrollHandler(m_TouchScrollVertical ? (object)m_vScrollBar : (object)m_hScrollBar, EventArgs.Empty);
                        }
                        // All accumulated deltas and the gesture clock restart from this press.
                        if (m_TouchScrollingTimer != null) m_TouchScrollingTimer.Enabled = false;
                        m_bTouchScrolling = false;
                        m_TouchScrollDiffX = 0;
                        m_TouchScrollDiffY = 0;
                        m_TouchAutoScrollDiffX = 0;
                        m_TouchAutoScrollDiffY = 0;
                        // Both timestamps start at the press; m_TouchTime1 then follows each move
                        // so OnMouseMove can detect pauses.
                        m_TouchTime0 = (uint)GetTickCount();
                        m_TouchTime1 = m_TouchTime0;
                    }
                }
            }

            // Tooltip areas registered during drawing are searched with the press point, and those
            // marked DefaultWeight are shown on press.
            TooltipArea tooltipArea = CheckForTooltip(m_MousePosition);
            if (tooltipArea != null)
            {
                if (tooltipArea.DefaultWeight == true)
                {
                    ShowToolTip(m_MousePosition, tooltipArea.Text);
                }
            }
        }

        /// <summary>
        /// Windows reports 120 per wheel notch, so delta is 4 rows per notch; the step is skipped
        /// entirely if it would leave the range.
        /// </summary>
        protected override void OnMouseWheel(MouseEventArgs e)
        {
            base.OnMouseWheel(e);

            int delta = e.Delta / 30;
            // The upper limit subtracts the rows of the last page, so the wheel cannot scroll past
            // the point where the last row sits at the bottom.
            if ( m_vScrollBar != null && 
                (m_vScrollBar.Value - delta >= m_vScrollBar.Minimum) && 
                (m_vScrollBar.Value - delta <= m_vScrollBar.Maximum - GetLastVisibleRowsCount()))
            {
                m_vScrollBar.Value -= delta;
            }
        }

        /// <summary>
        /// Reacts on MouseMove event and draws DragDrop if dragging.
        /// </summary>
        /// <param name="e">System.Windows.Forms.MouseEventArgs</param>
        /// 
        protected override void OnMouseMove(MouseEventArgs e)
        {
            // Handles, in priority order, a divider resize, a column drag, and then touch
            // scrolling or the start of a column drag.
            base.OnMouseMove(e);

            // Moves without a press on the grid do nothing.
            if (!m_bMouseDown)
            {
                return;
            }

            #region DragDrop
            // The resize guide follows the mouse and is drawn by OnPaint.
            if (this.m_dragDrop != null)
            {
                m_dragDrop.Update(e.X, e.Y);
                Invalidate();
                return;
            }
            #endregion

            #region DragDropColumn
            if (this.m_dragDropColumn != null)
            {
                // Hit-tests at the press height, so the pointer may drift vertically and still
                // target a header cell.
                Cell cell = GetCellAtPoint(new Point(e.X, m_dragDropColumn.ys));
                if (cell != null && cell.Header)
                {
                    m_dragDropColumn.Update(cell.ColumnIndex < 0 ? 0 : cell.ColumnIndex);
                    Invalidate();
                    return;
                }
                else if (e.X < 0)
                {
                    // Dropping left of the grid targets position 0; dropping right of or below the
                    // header targets position Count, after the last column.
                    m_dragDropColumn.Update(0);
                }
                else
                {
                    m_dragDropColumn.Update(m_colColumns.Count);
                }
                Invalidate();
                return;
            }
            #endregion

            // The gesture code runs when touch scrolling or column dragging is enabled; the touch
            // parts below are gated again.
            if (m_bEnableTouchScrolling || AllowColumnDrag)
            {
                if (e.Button == MouseButtons.Left)
                {
                    // Per-move deltas are taken against the previous position, which is updated at
                    // once.
                    int iDiffY = e.Y - m_MousePosition.Y, iDiffX = e.X - m_MousePosition.X;
                    m_MousePosition.X = e.X; m_MousePosition.Y = e.Y;

                    // Whole rows crossed by this move: rows in the total before minus rows after,
                    // e.g. 16 px rows with a total of 10 px moving to 20 px gives 0 - 1 = -1.
                    int iOldRowDiffY = m_TouchScrollDiffY / RowHeight;

                    m_TouchScrollDiffX += iDiffX; m_TouchScrollDiffY += iDiffY;
                    m_TouchAutoScrollDiffX += iDiffX; m_TouchAutoScrollDiffY += iDiffY;

                    // iOldRowDiffY is now the row step for this move; it is negative when the
                    // finger moves down.
                    iOldRowDiffY -= (m_TouchScrollDiffY / RowHeight);

                    // A pause of more than 200 ms since the previous move clears the momentum and
                    // restarts the gesture clock, so only recent motion produces a flick.
                    uint iTime = (uint)GetTickCount();
                    if (iTime - m_TouchTime1 > 200)
                    {
                        m_TouchAutoScrollDiffX = 0; m_TouchAutoScrollDiffY = 0;
                        m_TouchTime0 = (uint)GetTickCount(); m_TouchTime1 = m_TouchTime0;
                    }
                    else m_TouchTime1 = (uint)GetTickCount();

                    // Before a gesture starts, movement smaller than the scaled sensitivity on
                    // both axes is ignored.
                    if (m_bTouchScrolling == false)
                    {
                        if (Math.Abs(m_TouchScrollDiffX) < m_touchSensitivity * ScaleFactor.Width &&
                            Math.Abs(m_TouchScrollDiffY) < m_touchSensitivity * ScaleFactor.Height) return;

                        // The dominant axis of the first large movement fixes the scroll direction
                        // for the rest of the gesture.
                        if (Math.Abs(m_TouchScrollDiffX) > Math.Abs(m_TouchScrollDiffY))
                            m_TouchScrollVertical = false;
                        else m_TouchScrollVertical = true;
                    }
                   
                    // A horizontal first movement that starts on a header cell becomes a column
                    // drag instead of a scroll.
                    if (AllowColumnDrag && !m_bTouchScrolling && ColumnHeadersVisible && !m_TouchScrollVertical && m_bCanColumnDrag)
                    {
                        Cell cell = GetCellAtPoint(new Point(e.X, e.Y));
                        if (cell != null && cell.Header && cell.ColumnIndex >= 0)
                        {
                            this.m_dragDropColumn = new clsDragDropColumn(cell.ColumnIndex, e.Y);
                            return;
                        }
                    }
                    // Any other first movement rules out a column drag for the rest of this press.
                    m_bCanColumnDrag = false;

                    if (m_bEnableTouchScrolling)
                    {
                        // Handlers are told once that a touch scroll is starting.
                        if (m_bTouchScrolling == false)
                        {
                            m_scrollMode = ScrollMode.TouchScrollStart;
                            ScrollHandler(m_TouchScrollVertical ? (object)m_vScrollBar : (object)m_hScrollBar, EventArgs.Empty);
                        }
                        m_scrollMode = ScrollMode.TouchScroll;
                        m_bTouchScrolling = true;

                        if (m_TouchScrollVertical)
                        {
                            if (m_vScrollBar != null)
                            {
                                int maximum = m_vScrollBar.Maximum - m_vScrollBar.LargeChange + 1;
                                // Inverse adds the negative row step, so dragging down by one row
                                // lowers the value by one and the content follows the finger.
                                int newValue = m_vScrollBar.Value + (m_touchScrollDirection == TouchScrollDirection.Inverse ? iOldRowDiffY : -iOldRowDiffY);
                                m_vScrollBar.Value = (newValue > 0 ? (newValue < maximum ? newValue : maximum) : 0);
                            }
                        }
                        else
                        {
                            if (m_hScrollBar != null)
                            {
                                int maximum = m_hScrollBar.Maximum - m_hScrollBar.LargeChange + 1;
                                // Horizontal touch scrolling moves the bar by the exact pixel
                                // delta, clamped to the reachable range.
                                int newValue = m_hScrollBar.Value - iDiffX;
                                m_hScrollBar.Value = (newValue > 0 ? (newValue < maximum ? newValue : maximum) : 0);
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// A release finishes a resize or column drag, or turns a touch drag into an inertia flick.
        /// </summary>
        protected override void OnMouseUp(MouseEventArgs e)
        {
            base.OnMouseUp(e);

            if (!m_bMouseDown)
            {
                return;
            }

            m_bCanColumnDrag = true;
            // Any shown tooltip disappears on release.
            if (m_bShowingToolTip)
            {
                if (m_ToolTip != null)
                {
                    m_ToolTip.Visible = false;
                }
                m_bShowingToolTip = false;
            }

            // The final offset is applied; the cell collection returns true when a size actually
            // changed, which needs a relayout.
            if (m_dragDrop != null)
            {
                m_dragDrop.Update(e.X, e.Y);
                // dx and dy are press minus release, so dragging a divider right gives a negative
                // dx.
                if (m_colCells.FinishResize(m_dragDrop.dx, m_dragDrop.dy))
                {
                    UpdateLayout();
                    m_bHScrollBarNeedsUpdating = true;
                }
                m_dragDrop = null;
            }
            else if (m_dragDropColumn != null)
            {
                // The drop target is resolved the same way as during the move.
                Cell cell = GetCellAtPoint(new Point(e.X, m_dragDropColumn.ys));
                if (cell != null && cell.Header)
                {
                    m_dragDropColumn.Update(cell.ColumnIndex < 0 ? 0 : cell.ColumnIndex);
                    Invalidate();
                }
                else
                {
                    if (e.X < 0)
                    {
                        m_dragDropColumn.Update(0);
                    }
                    else
                    {
                        m_dragDropColumn.Update(m_colColumns.Count);
                    }
                    Invalidate();
                }
                // When moving right, the end index is lowered by one because removing the column
                // shifts later indexes left: with four columns, dragging column 1 to drop position
                // 3 removes it and inserts it at 2.
                if (m_dragDropColumn.columnIndexStart < m_dragDropColumn.columnIndexEnd)
                    --m_dragDropColumn.columnIndexEnd;
                // Dropping a column on its own position does nothing.
                if (m_dragDropColumn.columnIndexStart != m_dragDropColumn.columnIndexEnd)
                {
                    Column col = null;
                    try
                    {
                        // Inside the init block OnColumnsChanged skips its own active-index
                        // adjustment, so the remap below is the only one applied.
                        BeginInit();
                        col = m_colColumns[m_dragDropColumn.columnIndexStart];
                        m_colColumns.RemoveAt(this.m_dragDropColumn.columnIndexStart);
                        m_colColumns.Insert(m_dragDropColumn.columnIndexEnd, col);
                        // The active column follows a moved column, and columns in between shift
                        // by one: with start 1 and end 2, an active column 2 becomes 1.
                        int activeIndex = this.m_activeColumnIndex;
                        if (activeIndex == m_dragDropColumn.columnIndexStart)
                        {
                            activeIndex = this.m_dragDropColumn.columnIndexEnd;
                        }
                        else if (activeIndex < m_dragDropColumn.columnIndexStart && activeIndex >= m_dragDropColumn.columnIndexEnd)
                        {
                            activeIndex++;
                        }
                        else if (activeIndex > m_dragDropColumn.columnIndexStart && activeIndex <= m_dragDropColumn.columnIndexEnd)
                        {
                            activeIndex--;
                        }

                        // Written directly so no selection events fire for a column that only
                        // moved.
                        m_activeColumnIndex = activeIndex;

                        // An open edit follows its column the same way, so the editor stays on the
                        // same cell.
                        if (m_bIsInEditMode)
                        {
                            if (m_nEditedColumn == m_dragDropColumn.columnIndexStart)
                            {
                                m_nEditedColumn = m_dragDropColumn.columnIndexEnd;
                            }
                            else if (m_nEditedColumn < m_dragDropColumn.columnIndexStart && m_nEditedColumn >= m_dragDropColumn.columnIndexEnd)
                            {
                                m_nEditedColumn++;
                            }
                            else if (m_nEditedColumn > m_dragDropColumn.columnIndexStart && m_nEditedColumn <= m_dragDropColumn.columnIndexEnd)
                            {
                                m_nEditedColumn--;
                            }
                        }
                    }
                    finally
                    {
                        EndInit();
                    }
                    // ColumnDrag is raised after EndInit, when the layout already reflects the new
                    // order.
                    if (col != null)
                    {
                        OnColumnDrag(new ColumnDragEventArgs(col, this.m_dragDropColumn.columnIndexStart, this.m_dragDropColumn.columnIndexEnd));
                    }
                }
                // Clearing the drag state also removes the drop indicator on the next paint.
                this.m_dragDropColumn = null;
            }
            else if (m_bEnableTouchScrolling && m_bTouchScrolling)
            {
                // prevent stopped scrolling from restarting
                if ((uint)GetTickCount() - m_TouchTime1 > 200)
                {
                    m_TouchAutoScrollDiffX = 0;
                    m_TouchAutoScrollDiffY = 0;
                }
                
                // Momentum becomes a per-tick speed: horizontal momentum is divided by the number
                // of 50 ms periods of the gesture and vertical by the number of 100 ms periods. A
                // 300 px drag over 250 ms gives 60 px per tick horizontally, or 150 px vertically.
                uint iTouchMs = (uint)GetTickCount() - m_TouchTime0;

                if (iTouchMs > 0)
                {
                    // Gestures shorter than one period divide by 1.
                    int iDiv = (int)iTouchMs / 50;

                    m_TouchAutoScrollDiffX /= (iDiv == 0 ? 1 : iDiv);

                    iDiv = (int)iTouchMs / 100;

                    m_TouchAutoScrollDiffY /= (iDiv == 0 ? 1 : iDiv);
                }

                // Starting the timer hands the remaining momentum to OnTouchScrollingTimerTick.
                if (m_TouchScrollingTimer != null) m_TouchScrollingTimer.Enabled = true;
                m_bTouchScrolling = false;
            }
            m_bMouseDown = false;
        }

        /// <summary>
        /// Reacts on GotFocus event.
        /// </summary>
        /// <param name="e">System.EventArgs</param>
        protected override void OnGotFocus(EventArgs e)
        {
            // Focus is forwarded to the first visible child other than the two scroll bars, such
            // as an open editor, so typing reaches the editor.
            foreach (Control c in Controls)
            {
                if (m_vScrollBar != null && c == m_vScrollBar.ScrollBar)
                {
                    continue;
                }
                if (m_hScrollBar != null && c == m_hScrollBar.ScrollBar)
                {
                    continue;
                }
                if (c.Visible)
                {
                    c.Focus();
                    break;
                }
            }
            base.OnGotFocus(e);
        }

        /// <summary>
        /// Losing focus ends the press, so a release elsewhere cannot complete a drag.
        /// </summary>
        protected override void OnLostFocus(EventArgs e)
        {
            m_bMouseDown = false;
            base.OnLostFocus(e);
        }

        #endregion

        #region OnPaint
        /// <summary>
        /// Index in Rows of the first non-docked row shown at the top; -1 when none is known or
        /// every visible row is docked.
        /// </summary>
        private int m_nTopmostRowIndex = -1;

        /// <summary>
        /// The whole area is painted in OnPaint, the background is not erased.
        /// </summary>
        protected override void OnPaintBackground(PaintEventArgs e)
        {
        }

        /// <summary>
        /// Raw access used during drawing; unlike TopmostRowIndex it does not clamp or move the
        /// scroll bar.
        /// </summary>
        internal int TopmostRowIndexInternal
        {
            get
            {
                return m_nTopmostRowIndex;
            }
            set
            {
                m_nTopmostRowIndex = value;
            }
        }

		/// <summary>
		/// Loads additional rows only if datasource is set or there is an unopened DbConnector.
		/// Raises RowAdding event if none of the above conditions is met. 
        /// If a row is read by hand in the RowAdding event, less or more rows may be loaded. Such thing
        /// may lead to undefined behaviour of SmartGrid.
        /// 
        /// Call this method in RowAdding event to load all rows manually (load a row when needed).
        /// </summary>
        /// <param name="iAmount">An amount of rows to be loaded</param>
        /// <returns>Returns an amount of rows loaded</returns>
        public int LoadAdditionalRows(int iAmount)
        {
            // Only meaningful with DelayLoad; otherwise nothing is loaded and 0 is returned.
            if (DelayLoad == false) return 0;

            int loadedRows = 0;

            // Connector source: reads up to iAmount rows and closes the connector when it runs
            // out.
            if (m_dbConnector.IsOpen)
            {
                // A wait cursor is shown while the reader is fetching.
                Cursor.Current = Cursors.WaitCursor;

                try
                {
                    // The counter is raised before each read, so the returned count includes a
                    // final read that found no row: asking for 3 with one row left adds one row
                    // and returns 2.
                    while (iAmount - loadedRows > 0)
                    {
                        loadedRows++;

                        // An exhausted reader is closed, which also ends delayed loading from it.
                        if (m_dbConnector.MoveNext() == false)
                        {
                            CloseConnector();
                            Cursor.Current = Cursors.Default;
                            return loadedRows;
                        }

                        Row row = new Row(this.RowHeight, m_dbConnector.Current, m_mapLast);
                        m_colRows.Add(row);
                    }
                }
                catch
                {
                    // A failing read closes the connector and returns the count so far.
                    CloseConnector();
                }

                Cursor.Current = Cursors.Default;

                return loadedRows;
            }
            else
            {
                // Data source branch: list items not yet turned into rows are added one by one.
                if (m_dataSource != null && m_nRowsLoaded < m_listManager.List.Count)
                {
                    // The mapping is built from the bound item properties each time.
                    Mapping mapping = new Mapping(m_listManager.GetItemProperties());

                    while (m_nRowsLoaded < m_listManager.List.Count)
                    {
                        // The counter is raised before the stop check, so asking for 2 adds one
                        // row and returns 2.
                        loadedRows++;
                        if (iAmount - loadedRows <= 0) break;
                        Row row = new Row(this.RowHeight, m_listManager.List[m_nRowsLoaded], mapping);
                        m_colRows.Add(row);
                        m_nRowsLoaded++;
                    }
                    return loadedRows;
                }
                else if (m_bManualDataLoading)
                {
                    // Manual branch: RowAdding is raised until iAmount rows were added or a
                    // handler cancels, which also ends manual loading.
                    while (iAmount - loadedRows > 0)
                    {
                        m_bManualDataLoading = !AddRowManually();
                        if (m_bManualDataLoading == false) 
                            break;
                        loadedRows++;
                    }
                    return loadedRows;
                }
            }
            return loadedRows;
        }

        /// <summary>
        /// Loads rows from whichever source is active until the view is filled and the row count
        /// reaches untilRowIndex; returns false once no source has more rows.
        /// </summary>
        private bool DoDelayLoad(int untilRowIndex)
        {
            bool bHasMoreRows = true;

            // Tracks whether BeginInit ran so the finally block balances it exactly once.
            bool bBeginInit = false;

            try
            {
                // Connector source: loads one chunk; an exhausted or failing reader is closed and
                // reported as having no more rows.
                if (m_dbConnector.IsOpen)
                {
                    BeginInit();
                    bBeginInit = true;
                    Cursor.Current = Cursors.WaitCursor;

                    try
                    {
                        // LoadDataChunk with bDelay true stops after filling the control height
                        // and passing untilRowIndex.
                        if (LoadDataChunk(true, untilRowIndex))
                        {
                            CloseConnector();
                            bHasMoreRows = false;
                        }
                    }
                    catch
                    {
                        CloseConnector();
                        bHasMoreRows = false;
                    }

                    Cursor.Current = Cursors.Default;
                }
                else if (m_bManualDataLoading || (m_dataSource != null && m_nRowsLoaded < m_listManager.List.Count))
                {
                    // Manual and data source loading stop once the client height is used up.
                    int height = this.CalculateClientRect().Height;

                    // If inserting rows manually, i.e. browsing a stream
                    if (m_bManualDataLoading)
                    {
                        BeginInit();
                        bBeginInit = true;

                        while (true)
                        {
                            // Loading stops only when both the page is full and the row count has
                            // reached untilRowIndex.
                            if (height <= 0 && this.m_colRows.Count >= untilRowIndex)
                            {
                                break;
                            }

                            // A cancel from RowAdding ends manual loading for good.
                            m_bManualDataLoading = (AddRowManually() == false);

                            if (m_bManualDataLoading == false) break;

                            height -= m_colRows[m_colRows.Count - 1].Height;
                        }
                    }
                    // If data was loaded from a datasource, i.e. ADO.NET database
                    else
                    {
                        BeginInit();
                        bBeginInit = true;

                        // Data source path: rows are built from the list manager until the list is
                        // exhausted or the page is full.
                        while (m_nRowsLoaded < m_listManager.List.Count)
                        {
                            // The row is given the list manager and the row collection rather than
                            // an item index.
                            Row row = new Row(RowHeight, m_listManager, m_colRows, m_mapLast);
                            this.m_colRows.Add(row);

                            // Heights count toward the page only once the row count has reached
                            // untilRowIndex, so rows above the target load without ending the loop
                            // early.
                            if (this.m_colRows.Count >= untilRowIndex)
                            {
                                height -= row.Height;
                            }

                            // The row that overflows the page is still counted as loaded before
                            // the loop ends.
                            if (height < 0)
                            {
                                m_nRowsLoaded++;
                                break;
                            }

                            m_nRowsLoaded++;
                        }
                    }
                }
                else
                {
                    bHasMoreRows = false;
                }

                // Once the loaded count reaches the expected total, the estimate is dropped and
                // the real row count sizes the vertical bar.
                if (this.m_nRowsLoaded >= this.m_iExpectedRows)
                {
                    this.ExpectedRows = -1;
                }
            }
            finally
            {
                // Balances the BeginInit of whichever branch ran; EndInit relayouts and
                // invalidates, which leads to another paint.
                if (bBeginInit)
                {
                    EndInit();
                }
            }

            // No more rows to load, obviously
            if (bHasMoreRows == false)
            {
                // With no more rows the scroll range falls back to the rows actually loaded.
                this.ExpectedRows = -1;
            }

            return bHasMoreRows;
        }
        /// <summary>
        /// Reacts on drawing event and takes cares of the look of the control.
        /// </summary>
        /// <param name="e">The event data</param>
        protected override void OnPaint(PaintEventArgs e)
        {
            // Marks that painting is in progress; OnResize, OnColumnResize, OnRowResize and
            // ScrollHandler check it and defer work instead of painting again.
            m_bIsPainted = true;
            // The back buffer is shared by name through BackBufferManager across all grids that
            // hold a reference.
            BackBuffer BB = BackBufferManager.GetBackBuffer("BackBuffer");

            if (this.m_doubleBuffered)
            {
                // If the shared buffer no longer holds this grid's image, for example because
                // another grid drew into it, the whole grid is redrawn.
                m_drawState = (BB.IsValid(this) ? m_drawState : DrawState.Empty);
            }

            // While inside BeginInit and EndInit nothing is redrawn; with buffering on, the
            // previous image is shown again.
            if (!IsInit)
            {
                // Without buffering the grid is redrawn on every paint; with it, only when the
                // state is not Valid.
                if (m_drawState != DrawState.Valid || !this.m_doubleBuffered)
                {
                    // Prepare the graphics to draw on, either the back buffer or the list itself
                    Graphics gr = this.m_doubleBuffered ? BB.GetGraphics(this) : e.Graphics;

                    // Try to draw the visible rows into the graphics objects,
                    bool bRedrawn = RedrawBackBuffer(gr);

                    // If all the visible rows were drawn, check, if some rows away from the visible area aren't missing though
                    if (!bRedrawn && this.DelayLoad)
                    {
                        // RedrawBackBuffer returns false when the cells could not be filled; with
                        // DelayLoad and an active source, rows are loaded from the topmost index
                        // on.
                        if (m_dbConnector.IsOpen || this.m_dataSource != null || this.m_bManualDataLoading)
                        {
                            // If load successful, the OnPaint shall be called after such load anyway, so that a new Paint event is started.
                            // If load not successful, then don't mind.
                            if (this.DoDelayLoad(m_nTopmostRowIndex))
                            {
                                return;
                            }
                        }
                    }

                    // Call the parent's method to paint back ground and a border for example
                    base.OnPaint(new PaintEventArgs(gr, e.ClipRectangle));
                }
            }

            // If we're using a back buffer, paint the image stored there on the control
            // NOTE: Triple buffering: back buffer, control's Graphics object. On CF, there is no triple buffer nor back buffer.
            if (this.m_doubleBuffered)
            {
                // The finished back buffer is copied to the screen in one step.
                e.Graphics.DrawImage(BB.GetImage(this), 0, 0);
            }

            // The resize and drop indicators are drawn straight on the screen, on top of the
            // buffer image, so removing them only needs another paint.
            if (m_dragDrop != null)
            {
                m_colCells.DrawDragDrop(e.Graphics, m_dragDrop.dx, m_dragDrop.dy);
            }

            if (m_dragDropColumn != null)
            {
                m_colCells.DrawDragDropColumn(e.Graphics, m_dragDropColumn.columnIndexEnd);
            }

            // Weren't we called recuresively?
            m_bIsPainted = false;
        }
        #endregion

        /// <summary>
        /// Grid size changes: scroll bars are repositioned, the layout is rebuilt, and auto sizing
        /// runs again for the new space.
        /// </summary>
        protected override void OnResize(EventArgs e)
        {
            // A resize during painting only invalidates the grown area and schedules one extra
            // repaint; the layout work waits.
            if (m_bIsPainted)
            {
                Rectangle resizeRect = this.ClientRectangle;
                // The invalidated area includes the growth since the last recorded size.
                resizeRect.Width += this.Width - m_nOldWidth;
                resizeRect.Height += this.Height - m_nOldHeight;
                Invalidate(resizeRect);
                // RedrawBackBuffer keeps the state Scrolled for this extra paint so the next paint
                // validates again.
                m_iRepaintsNeeded = 1;
                // Only a height change affects the vertical bar's length and range.
                if (this.Height != this.m_nOldHeight)
                {
                    if (ScrollVVisible)
                    {
                        ScrollVSetBounds();
                        m_bHScrollBarNeedsUpdating = m_bVScrollBarNeedsUpdating = true;
                    }
                    
                }
                return;
            }
            else
            {
                // A visible vertical bar is resized, the view is pulled up if the larger area
                // would leave empty space below the last row, and the topmost row is recounted.
                if (ScrollVVisible)
                {
                    ScrollVSetBounds();
                    // Must run before UpdateLayout so the new scroll value is in place when the
                    // layout is rebuilt.
                    AdjustVScrollBarAfterResize();
                    m_bCountTopMostRowIndex = true;
                }
                if (ScrollHVisible)
                {
                    ScrollHSetBounds();
                }
            }

            // Both ranges depend on the client size.
            m_bHScrollBarNeedsUpdating = m_bVScrollBarNeedsUpdating = true;
            UpdateLayout();
            
            // Validate runs with the painting flag set, so layout changes it causes are handled by
            // its own loop instead of triggering nested relayouts.
            m_bIsPainted = true;
            Validate();
            m_bIsPainted = false;

            // The size is recorded only after a complete non-painting resize.
            m_nOldWidth = Width;
            m_nOldHeight = Height;
            // Auto sizing runs after the new size is in place, since fill columns and
            // displayed-row sizing depend on it.
            AutoResizeColumns();
            AutoResizeRows();
            base.OnResize(e);
        }

        /// <summary>
        /// When the view can now hold more rows than remain below the current top, scrolls up by
        /// the difference: 10 rows left from the top and room for 13 moves the position up by 3.
        /// </summary>
        private void AdjustVScrollBarAfterResize()
        {
            int iCurNumVisibleRows = GetLastVisibleRowsCount();
            int iOldNumVisibleRows = 0;
            if (TopmostRowIndexInternal >= 0) iOldNumVisibleRows = Rows.GetVisibleRowsUpFrom(TopmostRowIndexInternal);
            if (iCurNumVisibleRows > iOldNumVisibleRows) ScrollVPos -= (iCurNumVisibleRows - iOldNumVisibleRows);
        }
        
        /// <summary>
        /// True only for the cell whose row and column match the open edit; both must be
        /// non-negative.
        /// </summary>
        internal bool IsInEditMode(Cell c)
        {
            int columnIndex = c.ColumnIndex, rowIndex = c.RowIndex;
            if (rowIndex == m_nEditedRow && columnIndex == m_nEditedColumn
                && rowIndex >= 0 && columnIndex >= 0)
            {
                return true;
            }
            return false;
        }
        
        #region GetCellAtPoint
        /// <summary>
        /// Returns the cell at the client point.
        /// </summary>
        /// <param name="clientCoords">Client coordinates of the point.</param>
        /// <returns>Cell</returns>
        /// <seealso cref="Renvaren.Controls.SmartGrid.SmartGrid.Cells" />
        public Cell GetCellAtPoint(Point clientCoords)
        {
            // The point is in client coordinates; the cell collection does the hit test.
            return m_colCells.GetCellAtPoint(clientCoords.X, clientCoords.Y);
        }
        #endregion

        #region DeleteEditingTextBox
        /// <summary>
        /// The next EditingTextBox access creates a new TextBox; handlers attached to the old one
        /// are not carried over.
        /// </summary>
        internal void DeleteEditingTextBox()
        {
            this.EditingTextBox.Dispose();
            this.m_tb = null;
        }
        #endregion

        #region Refresh
        /// <summary>
        /// Forces a complete relayout and redraw before the base Refresh repaints synchronously.
        /// </summary>
        public override void Refresh()
        {
            m_drawState = DrawState.Empty;
            base.Refresh();
        }
        #endregion

        #region DrawState
        /// <summary>
        /// Empty: rebuild all; Valid: buffer is current; Scrolled: shift and partly redraw;
        /// Changed: redraw marked rows only.
        /// </summary>
        internal enum DrawState
        {
            Empty = -1,
            Valid = 0,
            Scrolled = 1,
            Changed = 2
        };

        /// <summary>
        /// True when the next paint will rebuild the cell layout.
        /// </summary>
        protected internal bool Dirty
        {
            get
            {
                return (this.m_drawState == DrawState.Scrolled || this.m_drawState == DrawState.Empty);
            }
        }
        #endregion

        #region ComputeScrollVisibility
        /// <summary>
        /// Decides which scroll bars should show from the client size, the grid's content size and
        /// the free space width; a bar that is currently scrolled keeps its visibility.
        /// </summary>
        private void ComputeScrollVisibility()
        {
            // compute the minimum boundaries (set or computed) of the grid
            // based upon the size of the cell collection.

            // recompute the scroll bar visibility
            Size sizeClient = CalculateClientRect().Size;
            int iClientHeight = sizeClient.Height;
            int iClientWidth = sizeClient.Width;

            // Each threshold is the room left in one direction if the other bar were shown; a bar
            // overlaps the border by ScrollbarBorder pixels.
            int hScrollThreshold = iClientHeight - (ScrollHeight - ScrollbarBorder);
            int vScrollThreshold = iClientWidth - (ScrollWidth - ScrollbarBorder);
            // The free space width counts as content that must be reachable by scrolling.
            int gridWidth = m_colCells.GridWidth + m_cxFreeSpaceWidth;

            // bAboveThreshold: the content fits in width even next to a vertical bar;
            // bUnderThreshold: it fits in height even above a horizontal bar.
            bool  bAboveThreshold = vScrollThreshold > gridWidth;
            bool  bUnderThreshold = hScrollThreshold > m_colCells.GridHeight;
            // When a bar sits at 0 the full client size is compared; otherwise the thresholds
            // apply, so a scrolled grid does not hide the bar it is using.
            bool  bFitsScrolledV  = (ScrollVPos == 0) ? iClientWidth > gridWidth   : bAboveThreshold;
            bool  bFitsScrolledH  = (ScrollHPos == 0) ? m_colCells.DocumentFitsVertically : bUnderThreshold;
            bool  bShowScroll;

            // Only a vertical bar at the top may be shown or hidden here.
            if (ScrollVPos == 0)
            {
                // a given scroll bar should be on if:
                // 1) it isn't below the scroll threshold and
                // 2a) the grid exceeds the visible area, or
                // 2b) the other scrollbar is showing (so there is an empty square at the corner)
                bShowScroll = (!bUnderThreshold) && (!bFitsScrolledH || !bFitsScrolledV);
                ShowScrollV(bShowScroll);
            }

            // The same rule for the horizontal bar, which may be hidden only at its left position.
            if (ScrollHPos == 0)
            {
                bShowScroll = (!bAboveThreshold) && (!bFitsScrolledV || !bFitsScrolledH);
                ShowScrollH(bShowScroll);
            }
        }
        #endregion
        
        #region Validate
        /// <summary>
        /// Rebuilds the cell layout and scroll bars when the draw state requires it; returns the
        /// cell collection's Create result, which is false when the rows to display are not all
        /// loaded.
        /// </summary>
        internal bool Validate()
        {
            // Nothing is laid out during initialization, and success is reported.
            if (IsInit)
            {
                return true;
            }
            bool bRowsOK = true;
            // only do the validation if the Validate needs it
            if (m_drawState == DrawState.Empty || m_drawState == DrawState.Scrolled)
            {
                // allow for re-layout of cells if necessary
                int iTryCount = 0;
                // Up to three passes: each may change bar visibility and range, which changes the
                // space for cells, so the layout is rebuilt until stable or the limit is reached.
                m_bLayoutChanged = true;
                // The limit keeps bar visibility and layout from trading changes forever.
                while (m_bLayoutChanged && iTryCount++ < 3)
                {
                    m_bLayoutChanged = false;
                    // Cells are rebuilt first because scroll visibility depends on the content
                    // size.
                    bRowsOK = m_colCells.Create();
                    ComputeScrollVisibility();

                    // ScrollVUpdate sets the state to Scrolled and calls ScrollHandler, so a range
                    // change forces another layout pass and a fresh topmost row.
                    if (m_bVScrollBarNeedsUpdating)
                    {
                        ScrollVUpdate(ScrollVPos);
                        // only relayout if we've triggered a scrolled state
                        m_bLayoutChanged |= (m_drawState == DrawState.Scrolled);
                        if (m_bLayoutChanged)
                        {
                            // The topmost row must match the possibly clamped scroll value.
                            CountTopmostRowIndex();
                        }
                    }

                    // The horizontal bar may also force another pass.
                    if (m_bHScrollBarNeedsUpdating)
                    {
                        ScrollHUpdate(ScrollHPos);
                        m_bLayoutChanged |= (m_drawState == DrawState.Scrolled);
                    }
                }

                // by definition, we're done with any scrolling calculations by now
                m_scrollDifH = 0;
                m_scrollDifV = 0;
                m_nMyOwnScrollDifV = 0;

                // A scrolled or changed state ends as Changed, while Empty stays Empty so the draw
                // repaints everything.
                if (m_drawState != DrawState.Empty)
                {
                    m_drawState = DrawState.Changed;
                }
            }
            return bRowsOK;
        }
        #endregion

        #region Drawing
        /// <summary>
        /// Places an editor over a cell; controls with a fixed height, such as a single-line
        /// TextBox, are then aligned vertically like the cell text.
        /// </summary>
        private void SetControlBounds(Control control, Cell c, Rectangle destRect)
        {
            if (control == null) { return; }

            // set the bounds, then vertically align it within the rectangle
            control.Bounds = destRect;

            // The alignment comes from the cell's style, then the column, then MiddleLeft; a 30 px
            // rectangle with a 20 px editor and middle alignment moves it down by 5.
            if (c !=null && control.Height != destRect.Height)
            {
                // Top alignments keep the editor at the top of the rectangle.
                Alignment align = c.Style != null && c.Style.TextAlignment != Alignment.Default ? c.Style.TextAlignment : ((c.Column != null) ? c.Column.Alignment : Alignment.MiddleLeft);
                switch (align)
                {
                    case Alignment.MiddleCenter:
                    case Alignment.MiddleRight:
                    case Alignment.MiddleLeft:
                        control.Top += (destRect.Height - control.Height) / 2;
                        break;

                    case Alignment.BottomRight:
                    case Alignment.BottomCenter:
                    case Alignment.BottomLeft:
                        control.Top += destRect.Height - control.Height;
                        break;
                }
            }
        }

        /// <summary>
        /// Keeps the TextBox over the selected cell during paints, moving it out of view when the
        /// edited row is scrolled away and clipping it behind docked columns or the row header.
        /// </summary>
        private void DrawTextBox()
        {
            Cell c = this.SelectedCell;
            if (c == null)
                return;
            int iCDColumns = DockedColumns;
            // Only real cells of TextBox columns get the editor.
            if (c.ColumnIndex >= 0 && c.RowIndex >= 0 && c.Column.CellEdit == CellEditType.TextBox)
            {
                Rectangle cellRect;

                // An edited row below the view, or above it without being docked, or a cell that
                // lies off-screen, sends the editor above the control so it keeps its text and
                // focus while hidden from view.
                if (  (m_nEditedRow > m_colCells.LastVisibleRowIndex)
                    || ((m_nEditedRow >= this.DockedRows) && (m_nEditedRow < m_colCells.FirstVisibleRowIndex))
                    || ((c.Y < 0) && (c.X < 0))
                    )
                {
                    // Placed one cell height plus 10 px above the control's top edge.
                    cellRect = new Rectangle(0, -c.Height - 10, c.Width, c.Height);
                }
                else
                {
                    // One pixel up and left so the editor covers the cell's grid lines.
                    cellRect = new Rectangle(c.X - 1, c.Y - 1, c.Width,c.Height);

                    // A scrolled cell partly under the docked band is clipped at the band's right
                    // edge: a band ending at 150 and a cell rectangle at 129 with width 75 becomes
                    // X 150 with width 54.
                    if (iCDColumns > 0 && c.ColumnIndex >= iCDColumns)
                    {
                        Cell prevCell = this.Cells[c.RowIndex, iCDColumns - 1];
                        if (prevCell.X + prevCell.Width > c.X)
                        {
                            cellRect.Width -= (prevCell.X + prevCell.Width - cellRect.X);
                            cellRect.X = prevCell.X + prevCell.Width;
                        }
                    }
                    else if (this.RowHeadersVisible)
                    {
                        // Without docked columns, the row header is the band that can cover the
                        // cell.
                        Cell rowHeaderCell = this.Cells[c.RowIndex, -1];
                        if (rowHeaderCell.X + rowHeaderCell.Width > c.X)
                        {
                            cellRect.Width -= (rowHeaderCell.X + rowHeaderCell.Width - cellRect.X);
                            cellRect.X = rowHeaderCell.X + rowHeaderCell.Width;
                        }
                    }
                }

                TextBox edit = this.EditingTextBox;
                SetControlBounds(edit, c, cellRect);
                // Filling the text and focusing happens only when the editor first appears, so
                // repaints keep what the user typed.
                if (!edit.Visible)
                {
                    edit.Show();
                    // Data is copied only when the TextBox is empty, leaving text preloaded by
                    // BeforeCustomEdit.
                    if (c.Data != null)
                    {
                        if (edit.Text == "")
                        {
                            edit.Text = Convert.ToString(c.Data);
                            edit.SelectAll();
                        }
                    }
                    else
                        edit.Text = "";
                    // Focus is posted with BeginInvoke so it runs after the current paint
                    // finishes.
                    edit.BeginInvoke(new FocusDelgate(edit.Focus));
                }
            }
            else if ((c.Column.CellEdit == CellEditType.TextBox))
            {
                // Header or out-of-range cells of a TextBox column hide the editor.
                this.EditingTextBox.Hide();
            }
        }

        /// <summary>
        /// Custom-editor counterpart of DrawTextBox, positioned from the edited cell rather than
        /// the selected one.
        /// </summary>
        private void DrawControl(Control control)
        {
            if (control == null) { return; }

            // Uses the edited indexes, so the custom editor stays with its cell even if the
            // selection moved.
            Cell c = this.Cells[m_nEditedRow,m_nEditedColumn];
            if (c == null) return;

            int iCDColumns = DockedColumns;
            if (c.ColumnIndex >= 0 && c.RowIndex >= 0 && c.Column.CellEdit == CellEditType.Custom)
            {
                Rectangle cellRect;

                if (  (m_nEditedRow > m_colCells.LastVisibleRowIndex)
                    || ((m_nEditedRow >= this.DockedRows) && (m_nEditedRow < m_colCells.FirstVisibleRowIndex))
                    || ((c.Y < 0) && (c.X < 0))
                    )
                {
                    cellRect = new Rectangle(0, -c.Height - 10, c.Width, c.Height);
                }
                else
                {
                    // One pixel larger than the cell in each direction, unlike the TextBox.
                    cellRect = new Rectangle(c.X - 1, c.Y - 1, c.Width + 1, c.Height + 1);

                    if (iCDColumns > 0 && c.ColumnIndex >= iCDColumns)
                    {
                        Cell prevCell = this.Cells[c.RowIndex, iCDColumns - 1];
                        if (prevCell.X + prevCell.Width > c.X)
                        {
                            cellRect.Width -= (prevCell.X + prevCell.Width - cellRect.X);
                            cellRect.X = prevCell.X + prevCell.Width;
                        }
                    }
                    else if (this.RowHeadersVisible)
                    {
                        Cell c2 = this.Cells[c.RowIndex, -1];
                        if (c2.X + c2.Width > c.X)
                        {
                            cellRect.Width -= (c2.X + c2.Width - cellRect.X);
                            cellRect.X = c2.X + c2.Width;
                        }
                    }
                }
                
                this.SetControlBounds(control, c, cellRect);
                // The control is shown and focused only once; later paints just move it.
                if (control.Visible == false)
                {
                    control.Show();
                    control.BeginInvoke(new FocusDelgate(control.Focus));
                }
            }
            else if (c.Column.CellEdit == CellEditType.Custom && c.Column.CellEditCustomControl != null)
            {
                c.Column.CellEditCustomControl.Hide();
            }
        }
        #endregion

        /// <summary>
        /// scroll back buffer
        /// iScrollDifV scroll differential vertically
        /// iScrollDifH scroll differential horizontally
        /// </summary>
        /// <returns> returns amount of scroll differential horizontally if is
        ///  </returns>
        private int FastScroll(int iScrollDifV, int iScrollDifH, int iPrevFirstVisibleRowIndex, int iPrevLastVisibleRowIndex)
        {
            // Shifts the existing back-buffer image by the scrolled distance so only the newly
            // exposed part needs drawing; the return value tells the cell collection's Draw where
            // to start, and 0 means draw everything.
            if (m_colCells == null)
                return 0;
            Rectangle rect = CalculateClientRect();

            // The copy goes through a second shared buffer because drawing a bitmap onto itself
            // with overlapping areas is not done here; on Windows CE the image is drawn onto
            // itself.
            BackBuffer BB = Renvaren.Drawing.BackBufferManager.GetBackBuffer("BackBuffer");
            Graphics gr = BB.GetGraphics(this);
            Bitmap im = BB.GetImage(this);

            Graphics grtmp = null; Bitmap imtmp = null;
            if (System.Environment.OSVersion.Platform != System.PlatformID.WinCE)
            {
                BB = Renvaren.Drawing.BackBufferManager.GetBackBuffer("TempBuffer");
                grtmp = BB.GetGraphics(this); imtmp = BB.GetImage(this);
            }
            //Scroll back buffer vertically
            if (iScrollDifV != 0)
            {
                int iCDRows = this.DockedRows;
                // Index of the first visible scrolled row after the scroll, from which rows that
                // left the view are found.
                int iNumRowsScroll = m_colCells.FirstVisibleRowIndex;

                //Count visible rows from prev visible intervall
                int iOldVisRows = 0;
                // The previous visible range may extend past the rows that still exist.
                if (iPrevLastVisibleRowIndex >= Rows.Count) 
                    iPrevLastVisibleRowIndex = Rows.Count - 1;
                for (int i = iPrevFirstVisibleRowIndex; i <= iPrevLastVisibleRowIndex; i++)
                {
                    if (Rows[i].Height > 0) iOldVisRows++;
                }

                // If as many rows scrolled as were visible, nothing can be reused and the end of
                // the method returns 0 for a full redraw.
                if (iOldVisRows > Math.Abs(iScrollDifV))
                {
                    int iWidth = rect.Width; int iHeight = rect.Height;
                    int iHeaderH = ColumnHeadersVisible ? ColumnHeaderHeight : 0;
                    // Height of the fixed top band: the header plus the docked rows, read from the
                    // first rows of the displayed cells.
                    int iDockRowsH = iHeaderH;
                    int iScrollRowH = 0;

                    // Displayed cell row 0 is the header when shown, so docked rows start after
                    // it.
                    int iDiff = ColumnHeadersVisible ? 1 : 0;
                    for (int i = 0; i < iCDRows; i++)
                    {
                        iDockRowsH += Cells.GetCell(iDiff, 0).Height;
                        iDiff++;
                    }

                    // The whole current image is copied to the temporary buffer before any of it
                    // is overwritten.
                    if (System.Environment.OSVersion.Platform != System.PlatformID.WinCE)
                        grtmp.DrawImage(im, 0, 0);

                    if (iScrollDifV > 0)
                    {
                        // Scrolling down: the heights of the rows that left the top are summed,
                        // walking back from just above the new first visible row and skipping
                        // hidden rows.
                        iNumRowsScroll -= 1;
                        for (int i = 0; i < iScrollDifV; i++)
                        {
                            while (Rows[iNumRowsScroll].Height <= 0) iNumRowsScroll--;
                            iScrollRowH += Rows[iNumRowsScroll].Height;
                            iNumRowsScroll--;
                        }
                        // Graphics.DrawImage takes the destination rectangle first, so sourceRect
                        // is where the pixels land and moveRect where they come from: the area
                        // below the fixed band moves up by the scrolled height.
                        Rectangle sourceRect = new Rectangle(rect.X, rect.Y + iDockRowsH, iWidth, iHeight - iDockRowsH - iScrollRowH);
                        Rectangle moveRect = new Rectangle(rect.X, rect.Y + iDockRowsH + iScrollRowH, iWidth, sourceRect.Height);

                        if (System.Environment.OSVersion.Platform != System.PlatformID.WinCE)
                            gr.DrawImage(imtmp, sourceRect, moveRect, GraphicsUnit.Pixel);
                        else gr.DrawImage(im, sourceRect, moveRect, GraphicsUnit.Pixel);
                        // Returns the number of displayed rows kept from the old image: rows 10 to
                        // 19 visible with a header, no docked rows and a 3-row scroll give 9 + 1 +
                        // 0 - 3 = 7, minus one for each hidden row.
                        int iLRowsToPaint = iPrevLastVisibleRowIndex - iPrevFirstVisibleRowIndex + (ColumnHeadersVisible ?1 : 0) +
                                            iCDRows - iScrollDifV;
                        for (int i = iPrevFirstVisibleRowIndex; i <= iPrevLastVisibleRowIndex; i++)
                        {
                            if (Rows[i].Height <= 0) iLRowsToPaint--;
                        }
                        return iLRowsToPaint;
                    }
                    else
                    {
                        // Scrolling up: the heights of the rows that entered at the top are
                        // summed, walking back from the row just above the previous first visible
                        // row.
                        iNumRowsScroll = iPrevFirstVisibleRowIndex - 1;
                        while (Rows[iNumRowsScroll].Height <= 0) iNumRowsScroll--;
                        for (int i = 0; i < Math.Abs(iScrollDifV); i++)
                        {
                            iScrollRowH += Rows[iNumRowsScroll].Height;
                            iNumRowsScroll--;
                            while (i < Math.Abs(iScrollDifV) - 1 && Rows[iNumRowsScroll].Height <= 0) iNumRowsScroll--;
                        }
                        // Here the area below the fixed band moves down by the height of the newly
                        // exposed rows.
                        Rectangle sourceRect = new Rectangle(rect.X, rect.Y + iDockRowsH + iScrollRowH, iWidth, iHeight - iDockRowsH - iScrollRowH);
                        Rectangle moveRect = new Rectangle(rect.X, rect.Y + iDockRowsH, iWidth, sourceRect.Height);

                        if (System.Environment.OSVersion.Platform != System.PlatformID.WinCE)
                            gr.DrawImage(imtmp, sourceRect, moveRect, GraphicsUnit.Pixel);
                        else gr.DrawImage(im, sourceRect, moveRect, GraphicsUnit.Pixel);
                        
                        // Negative result for an upward scroll: -2 rows with a header and no
                        // docked rows gives -2 - 0 - 1 = -3, lowered further by hidden rows.
                        int iLRowsToPaint = iScrollDifV - iCDRows - (ColumnHeadersVisible ? 1 : 0);
                        for (int i = iPrevFirstVisibleRowIndex; i <= iPrevLastVisibleRowIndex; i++)
                        {
                            if (Rows[i].Height <= 0) iLRowsToPaint--;
                        }
                        
                        return iLRowsToPaint;
                    }
                }
            }
            else if (iScrollDifH != 0 && m_colCells.GetLength(0) > 0)
            {
                // Scroll buffer horizontally
                bool bRtlScroll = RightToLeft;
                // Horizontal scroll: only left-to-right layouts are shifted; right-to-left ones
                // fall through to the full redraw at the end.
                int iCDCols = DockedColumns;
                if (iCDCols > Columns.Count)
                    iCDCols = Columns.Count;
                    // m_ColumnDistances holds cumulative column offsets, so the entry at the
                    // docked count is the width of the docked columns.
                    int iCDWidth = Columns.m_ColumnDistances[iCDCols];
                // Get width of scroll area that will be scrolled
                int iWidth = rect.Width - iCDWidth;

                // The shift is worthwhile only if the scrolled distance is smaller than the
                // scrollable width.
                if (bRtlScroll == false)
                {
                    if (iWidth > Math.Abs(iScrollDifH))
                    {
                        // Scroll to left
                        if (System.Environment.OSVersion.Platform != System.PlatformID.WinCE)
                            grtmp.DrawImage(im, 0, 0);
                        // A vertical bar on the left pushes the cells right by its visible width.
                        int vScrollBarShift = (this.ScrollVVisible && this.RightToLeftVScroll) ? this.ScrollWidth - this.ScrollbarBorder : 0;
                        int iCellsX = rect.X + vScrollBarShift;
                        if (iScrollDifH > 0)
                        {
                            // Scrolling right: the content moves left by iScrollDifH and the strip
                            // at the right edge must be drawn.
                            Rectangle sourceRect = new Rectangle(iCellsX + iCDWidth, rect.Y, rect.Width - iCDWidth - iScrollDifH, rect.Height);
                            Rectangle moveRect = new Rectangle(iCellsX + iCDWidth + iScrollDifH, rect.Y, rect.Width - iCDWidth - iScrollDifH, rect.Height);
                            if (System.Environment.OSVersion.Platform != System.PlatformID.WinCE)
                                gr.DrawImage(imtmp, sourceRect, moveRect, GraphicsUnit.Pixel);
                            else gr.DrawImage(im, sourceRect, moveRect, GraphicsUnit.Pixel);
                            int iPosRightX = rect.X + rect.Width - iScrollDifH;
                            int iCellDim = m_colCells.m_Cells.GetLength(1);
                            iCDCols += RowHeadersVisible ? 1 : 0;
                            // The first cell column whose right edge passes into the exposed strip
                            // is where drawing must start.
                            for (int i = iCDCols; i < iCellDim; i++)
                            {
                                int iPosX = m_colCells.m_Cells[0, i].X + m_colCells.m_Cells[0, i].Width;
                                if (iPosX > iPosRightX)
                                {
                                    // Return column to paint entirely from
                                    if (iCDCols > 0 && m_colCells.m_Cells[0, i].X < iCellsX + iCDWidth)
                                        return 0;
                                    // A positive column index means drawing starts from that
                                    // displayed column; 0 is returned instead when that column
                                    // also reaches under the docked band.
                                    return i;
                                }
                            }
                        }
                        else
                        {
                            // Scrolling left: the content moves right by the scrolled distance and
                            // a strip next to the docked band is exposed.
                            Rectangle sourceRect = new Rectangle(iCellsX + iCDWidth - iScrollDifH, rect.Y, rect.Width - iCDWidth, rect.Height);
                            Rectangle moveRect = new Rectangle(iCellsX + iCDWidth, rect.Y, rect.Width - iCDWidth, rect.Height);
                            if (System.Environment.OSVersion.Platform != System.PlatformID.WinCE)
                                gr.DrawImage(imtmp, sourceRect, moveRect, GraphicsUnit.Pixel);
                            else gr.DrawImage(im, sourceRect, moveRect, GraphicsUnit.Pixel);
                            
                            // The exposed strip ends this far from the left edge; iScrollDifH is
                            // negative, so subtracting it adds.
                            int iNegLeftX = iCellsX + iCDWidth - iScrollDifH;
                            int iCellDim = m_colCells.m_Cells.GetLength(1);
                            iCDCols += RowHeadersVisible ? 1 : 0;
                            for (int i = iCDCols; i < iCellDim; i++)
                            {
                                int iPosX = m_colCells.m_Cells[0, i].X + m_colCells.m_Cells[0, i].Width;

                                if (iPosX > iNegLeftX)
                                {
                                    // Negative results mark a leftward scroll, and the + 1 keeps
                                    // column 0 distinct from the 0 that means a full redraw.
                                    return -(i + 1);
                                }
                            }
                        }
                    }
                }
            }
            // Nothing could be reused, so the caller redraws everything.
            return 0;
        }


        /// <summary>
        /// Brings the back buffer up to date: captures the previous view and scroll deltas before
        /// Validate clears them, validates, draws either the part FastScroll could not reuse or
        /// everything, and finally positions an open editor.
        /// </summary>
        private bool RedrawBackBuffer(Graphics gr)
        {
            // var for FastScroll
            int iPrevFirstVisibleRowIndex = m_colCells.FirstVisibleRowIndex;
            int iPrevLastVisibleRowIndex = m_colCells.LastVisibleRowIndex;
            // The deltas must be read now; Validate sets both to zero.
            int iScrollDifV = m_scrollDifV; int iScrollDifH = m_scrollDifH; 
            
            // A scroll since the last paint changes which row is on top.
            if (m_bCountTopMostRowIndex)
            {
                CountTopmostRowIndex();
            }

            // Rows sized to displayed cells are resized on every paint because the displayed rows
            // change with scrolling.
            if ((this.AutoSizeRowsMode & AutoSizeRowsMode.DisplayedCellsExceptHeaderRow) == AutoSizeRowsMode.DisplayedCellsExceptHeaderRow)
                this.AutoResizeRows();

            // Cached tooltip areas are moved by the scrolled distance, estimated as rows scrolled
            // times the height of the topmost row; a zero shift clears them because they will be
            // registered again while drawing.
            if (TopmostRowIndexInternal < Rows.Count)
            {
                ResetCache(iScrollDifV * Rows[TopmostRowIndexInternal].Height);
            }
            else
            {
                ResetCache(0);
            }

            // The state before validation decides whether the buffer can be shifted.
            DrawState drawState = m_drawState;
            bool bReturn = Validate();

            // Shifting is used only with buffering and after a pure scroll.
            if (m_doubleBuffered && drawState == DrawState.Scrolled)
            {
                // If both axes scrolled, both arguments become 0 and FastScroll reports a full
                // redraw.
                int iNumColStart = FastScroll((iScrollDifH == 0 ? iScrollDifV : 0), (iScrollDifV == 0 ? iScrollDifH : 0), iPrevFirstVisibleRowIndex, iPrevLastVisibleRowIndex);
                
                // If validation failed, the cells are drawn from the start; the third argument is
                // true unless the scroll was horizontal.
                m_colCells.Draw(gr, (bReturn ? iNumColStart : 0), iScrollDifH == 0 ? true : false, drawState, m_rowsChanged);
            }
            else
            {
                m_colCells.Draw(gr, 0, true, drawState, m_rowsChanged);
            }

            // Marked rows are consumed by this draw.
            m_rowsChanged.Clear();

            // An extra repaint requested by OnResize keeps the state Scrolled so the next paint
            // validates again.
            if (m_iRepaintsNeeded > 0)
            {
                m_iRepaintsNeeded--;
                m_drawState = DrawState.Scrolled;
            }
            else
            {
                m_drawState = DrawState.Valid;
            }

            // Redraw the edit box when EndEdit wasn't called
            if (m_bIsInEditMode == true)
            {
                // The editor follows its cell after scrolling or layout changes, even when EndEdit
                // was not called.
                Column col = this.Columns[this.m_nEditedColumn];
                if (col.CellEdit == CellEditType.TextBox)
                {
                    DrawTextBox();
                }
                if (col.CellEdit == CellEditType.Custom)
                {
                    DrawControl(col.CellEditCustomControl);
                }
            }

            return bReturn;
        }

        /// <summary>
        /// Finds the row shown at the top of the scrolled area: the visible row at position
        /// ScrollVPos + DockedRows, counting only visible rows from 0.
        /// </summary>
        private void CountTopmostRowIndex()
        {
            int cDockedRows = DockedRows;
            TopmostRowIndexInternal = -1;

            int iRowIndex = -1;
            // With one docked row, ScrollVPos 3 and rows 2 and 4 hidden, the five steps visit rows
            // 0, 1, 3, 5 and 6, so the top row is 6.
            for (int i = 0, ic = ScrollVPos + cDockedRows + 1; i < ic; i++)
            {
                // When every visible row is docked there is no scrolled top row and the index
                // stays -1.
                if (Rows.VisibleCount <= cDockedRows) break;

                // Only when some rows are hidden must the visible rows be walked; otherwise the
                // index is computed directly.
                if (Rows.VisibleCount < Rows.Count)
                {
                    iRowIndex = Rows.GetNextVisibleRowIndex(iRowIndex, DelayLoad ? ExpectedRows : -1);
                }
                else iRowIndex = ScrollVPos + cDockedRows;

                TopmostRowIndexInternal = iRowIndex;
            }
            // Cleared so the count runs again only after the next scroll.
            m_bCountTopMostRowIndex = false;
        }
        /// <summary>
        /// Height left for scrolled rows: client height minus the header, a visible horizontal bar
        /// and the docked rows.
        /// </summary>
        private int GetScrollableAreaHeight()
        {
            int height = CalculateClientRect().Height;

            if (ColumnHeadersVisible)
            {
                height -= ColumnHeaderHeight;
            }
            
            if (ScrollHVisible)
            {
                height -= ScrollHeight - this.ScrollbarBorder;
            }

            height -= this.GetDockedRowsHeight();

            return height;
        }

        /// <summary>
        /// Moves the TopmostRowIndex to its correct position, up or down the row collection.
        /// This method assumes that the TopmostRowIndex is valid for nOldDockedRows.
        /// </summary>
        /// <param name="nOldDockedRows">The number of DockedRows valid for the current TopmostRowIndex value.</param>
        /// <param name="nNewDockedRows">The new number of DockedRows.</param>
        private void RecalculateTopmostRowIndex(int nOldDockedRows, int nNewDockedRows)
        {
            // if the top most row became docked, reset the current top row
            if (nNewDockedRows >= Rows.VisibleCount)
            {
                // If the rows to be docked cover every visible row, there is no scrolled top row.
                TopmostRowIndexInternal = -1;
                return;
            }

            // do not move any other way
            int iDockedChange = Math.Abs(nNewDockedRows - nOldDockedRows);

            // The topmost row moves by as many visible rows as the docked count changed.
            int index;
            // the user sets more rows than before
            if (nNewDockedRows > nOldDockedRows)
            {
                // More docked rows: the top moves down, skipping hidden rows.
                index = TopmostRowIndexInternal;
                while (iDockedChange > 0)
                {
                    index++;
                    // Running past the last row leaves -1 when every row is docked and the last
                    // row otherwise.
                    if (index == Rows.Count)
                    {
                        if (nNewDockedRows >= index)
                        {
                            TopmostRowIndexInternal = -1;
                        }
                        else
                        {
                            TopmostRowIndexInternal = index - 1;
                        }
                        return;
                    }
                    while (Rows[index].Height <= 0) index++;
                    iDockedChange--;
                }
            }
            // the user has set less rows than before and
            //   since the top most line must be un-docked, it is guaranteed, 
            //   that index is a valid reqular row, food for the TopmostRowIndexInternal
            else
            {
                // Fewer docked rows: the top moves up, and -1 is treated as one past the last row.
                index = TopmostRowIndexInternal;
                if (index == -1)
                {
                    index = Rows.Count;
                }
                // If the row just above the current top is still docked, the top already follows
                // the docked band.
                if (Rows.IsDockedRow(index - 1))
                {
                    return;
                }

                while (iDockedChange > 0)
                {
                    index--;
                    while (Rows[index].Height <= 0) index--;

                    // if we found a docked row, we're going wrong, become undocked!)
                    if (Rows.IsDockedRow(index))
                    {
                        // Meeting a docked row while moving up means the top reached the band, so
                        // the row after it becomes the top.
                        TopmostRowIndexInternal = Rows.GetNextVisibleRowIndex(index, -1);
                        return;
                    }
                    iDockedChange--;
                }
            }

            TopmostRowIndexInternal = index;
        }

        #region SetScroll
        /// <summary>
        /// Vertical scroll sum kept even while the state is Empty; Validate sets it back to zero.
        /// </summary>
        private int m_nMyOwnScrollDifV;
        /// <summary>
        /// Set whenever the vertical position changes, so CountTopmostRowIndex runs on the next
        /// paint.
        /// </summary>
        private bool m_bCountTopMostRowIndex;

        /// <summary>
        /// Marks for U.I. not to be valid, raises event scroll
        /// </summary>
        /// <param name="difH">Number of pixels, that area has to be scrolled horizontally.</param>
        /// <param name="difV">Number of rows, that area has to be scrolled vertically.</param>
        private void SetChangeScroll(int difH, int difV)
        {
            // Records a scroll for the next paint: difH in pixels, difV in visible rows.
            m_nMyOwnScrollDifV += difV;

            m_bCountTopMostRowIndex = true; // set flag, so that u.i. knows, that topmost has to be counted
            
            // A pending full redraw covers the scroll, so the deltas are not recorded.
            if (m_drawState == DrawState.Empty) return;
            m_scrollDifH += difH; m_scrollDifV += difV;
            
            // Scrolls that cancel out, such as 2 rows down and 2 up, leave nothing to repaint.
            if (m_scrollDifH == 0 && m_scrollDifV == 0)
            {
                m_drawState = DrawState.Valid;
                
                return;
            }
            
            m_drawState = DrawState.Scrolled;            
        }
        #endregion

        #region SetChangeLocal
        /// <summary>
        /// Marks data change on a cell.
        /// </summary>
        /// <param name="cell">The cell that changed its data.</param>
        /// <param name="dataChanged">Specifies whether the data inside was affected or not.</param>
        internal void SetChangeLocal(Cell cell, bool dataChanged)
        {
            // If the grid is empty already, leave it empty
            if (m_drawState == DrawState.Empty)
            {
                return;
            }

            // If I'm scrolled, main priority is repainting, leave all and repaint feel
            if (m_drawState == DrawState.Scrolled)
            {
                m_drawState = DrawState.Empty;
                return;
            }

            // A null cell clears the row marks while the state still becomes Changed.
            if (cell != null)
            {
                m_rowsChanged[cell.RowIndex] = null;
            }
            else
            {
                m_rowsChanged.Clear();
            }
            // In Change mode, customizable cells of columns that opted in get CustomizeCell on
            // every mark.
            if (this.m_customizeCellMode == CustomizeCellMode.Change && cell != null && cell is CustomCell)
            {
                if (cell.Column != null && cell.Column.CustomizeCells)
                {
                    CustomizeCellEventArgs e = new CustomizeCellEventArgs();
                    e.Cell = cell;
                    OnCustomizeCell(e);
                }
            }
            // The state can be only Changed or Valid at this point. And so it is changed.
            m_drawState = DrawState.Changed;

            // When data changed, the row height may change and auto-sized columns and the row are
            // resized for the new content.
            if (dataChanged && cell != null)
            {
                Row r = cell.Row;
                if (r == null)
                    r = Rows[cell.RowIndex];

                if (r != null)
                {
                    r.OnRecalculateHeight();
                }
                if (cell.Column != null)
                {
                    AutoResizeColumn(cell.ColumnIndex, cell.Column.AutoSizeColumnMode);
                }
                if (r != null)
                {
                    AutoResizeRow(cell.RowIndex, r.AutoSizeRowMode);
                }
            }
            Invalidate();
        }

        /// <summary>
        /// Marks data change on a row.
        /// </summary>
        /// <param name="index">Index of the row that changed its data.</param>
        /// <param name="dataChanged">Specifies whether the data inside was affected or not.</param>
        internal void SetChangeLocalRow(int index, bool dataChanged)
        {
            // Marks every displayed cell of a data row changed; rows not on screen are only
            // resized when their data changed.
            Row r = Rows[index];
            // RowToDisplay maps the data row to its displayed row; -1 means it is not on screen.
            int rowDisplayed = (m_colCells != null) ? m_colCells.RowToDisplay(index) : -1;
            int colCount = m_colCells.GetLength(1);
            // Cells are marked from the last column to the first; the first mark of a Scrolled
            // grid turns it into Empty, a full redraw.
            if (rowDisplayed >= 0)
            {
                for (int i = colCount - 1; i >= 0; i--)
                {
                    SetChangeLocal(m_colCells.GetCell(rowDisplayed, i), false);
                }
            }
            // Any column could depend on the row's data, so all columns are auto resized, not just
            // one.
            if (dataChanged)
            {
                if (r != null)
                {
                    r.OnRecalculateHeight();
                }
                AutoResizeColumns();
                if (r != null)
                {
                    AutoResizeRow(index, r.AutoSizeRowMode);
                }
            }
        }
        #endregion

        #region UpdateLayout
        /// <summary>
        /// Marks for u.i. as not valid
        /// </summary>
        public void UpdateLayout()
        {
            // Repositions visible editors at run time and then forces a full relayout and redraw
            // on the next paint; nearly every appearance setter ends here.
            if (this.Site == null || !this.Site.DesignMode)
            {
                // Reading EditingTextBox creates the TextBox if it does not exist yet.
                if (this.EditingTextBox != null && (this.EditingTextBox.Visible || this.m_bIsInEditMode))
                {
                    Cell cell = this.SelectedCell;
                    if (cell != null && cell.RowIndex >= 0 && cell.ColumnIndex >= 0)
                    {
                        this.SetControlBounds(this.EditingTextBox, cell, new Rectangle(cell.X, cell.Y, cell.Width, cell.Height));
                    }
                    else
                    {
                        this.EditingTextBox.Hide();
                    }
                }
                // The custom editor of the active column is moved with the layout.
                if (Columns.Count > 0 && Rows.Count > 0)
                {
                    Column col = Columns[m_activeColumnIndex];
                    if (col.CellEditCustomControl != null)
                    {
                        if (col.CellEditCustomControl.Visible || m_bIsInEditMode)
                        {
                            DrawControl(col.CellEditCustomControl);
                        }
                    }
                }
            }
            // Empty makes Validate rebuild everything on the next paint.
            this.m_drawState = DrawState.Empty;
            Invalidate();
        }
        #endregion
        
        #region Scrollbars stuff
        #region ScrollWidth
        /// <summary>
        /// Gets/sets VScrollBar's width
        /// </summary>
        [Category("ScrollBars"), DefaultValue(DefaultScrollWidth)]
        [Description("The width of the vertical scrollbar.")]
        public int ScrollWidth
        {
            get
            {
                return m_iScrollWidth;
            }

            set
            {
                if (m_iScrollWidth != value)
                {
                    m_iScrollWidth = value;
                    if (ScrollVVisible)
                    {
                        ScrollVSetBounds();
                    }
                }
            }
        }
        #endregion

        #region ScrollHeight
        /// <summary>
        /// Gets/sets HScrollBar's height
        /// </summary>
        [Category("ScrollBars"), DefaultValue(DefaultScrollWidth)]
        [Description("The height of the horizontal scrollbar.")]
        public int ScrollHeight
        {
            get
            {
                return m_iScrollHeight;
            }

            set
            {
                if (m_iScrollHeight != value)
                {
                    m_iScrollHeight = value;
                    if (ScrollHVisible)
                    {
                        ScrollHSetBounds();
                    }
                }
            }
        }
        #endregion

        #region ScrollBars
        /// <summary>
        /// Gets/sets whether scroll bars are visible
        /// </summary>
        [Category("ScrollBars"), DefaultValue(typeof(ScrollBars), "Both"), Localizable(true)]
        [Description("Indicates, which scroll bars will be shown for this control.")]
        public ScrollBars ScrollBars
        {
            get
            {
                return m_scrollBars;
            }
            set
            {
                if (m_scrollBars != value)
                {
                    m_scrollBars = value;
                    // The flags set the initial visibility; ShowScrollH and ShowScrollV also check
                    // m_scrollBars, so a disallowed bar stays hidden even when the content
                    // overflows.
                    this.ScrollHVisible = (m_scrollBars & ScrollBars.Horizontal) == ScrollBars.Horizontal;
                    this.ScrollVVisible = (m_scrollBars & ScrollBars.Vertical) == ScrollBars.Vertical;
                    this.m_bHScrollBarNeedsUpdating = this.m_bVScrollBarNeedsUpdating = true;
                    UpdateLayout();
                }
            }
        }
        #endregion

        #region ScrollVAlign
        /// <summary>
        /// Gets/sets VScrollBar's alignment to the left/right
        /// </summary>
        [Category("ScrollBars"), Description("Determine the vertical scroll bar position.")]
        public ScrollAlign ScrollVAlign
        {
            get
            {
                return m_scrollVAlign;
            }

            set
            {
                if (m_scrollVAlign != value)
                {
                    m_scrollVAlign = value;
                    m_bHScrollBarNeedsUpdating = m_bVScrollBarNeedsUpdating = true;
                    UpdateLayout();
                }
            }
        }

        /// <summary>
        /// Keeps the default alignment out of designer code.
        /// </summary>
        protected virtual bool ShouldSerializeScrollVAlign()
        {
            return (this.m_scrollVAlign != ScrollAlign.Default);
        }

        /// <summary>
        /// Lets the designer restore Default.
        /// </summary>
        public virtual void ResetScrollVAlign()
        {
            this.ScrollVAlign = ScrollAlign.Default;
        }
        #endregion

        #region ScrollVFullPage
        /// <summary>
        /// Gets/sets wether VScrollBar has to scroll by the full pages only
        /// </summary>
        [Category("ScrollBars"), DefaultValue(false)]
        [Description("Secify whether the vertical scrollbar will scroll to the full last page.")]
        public bool ScrollVFullPage
        {
            get
            {
                return m_scrollVFullPage;
            }

            set
            {
                // The new paging rule takes effect when ScrollVUpdate next runs.
                if (m_scrollVFullPage != value)
                {
                    m_scrollVFullPage = value;
                    m_bHScrollBarNeedsUpdating = m_bVScrollBarNeedsUpdating = true;
                    UpdateLayout();
                }
            }
        }
        #endregion

        #region ScrollVLargeChange
        /// <summary>
        /// Gets/sets the number of rows VScrollBar advances if user clicks on scroll bar
        /// </summary>
        [Category("ScrollBars"),
        Description("The change in the position of the thumb when user clicks in the scroll bar area."),
        DefaultValue(0)]
        public int ScrollVLargeChange
        {
            get
            {
                return m_scrollVLargeChange;
            }

            set
            {
                // 0 restores the page size computed from the displayed rows.
                if (m_scrollVLargeChange != value)
                {
                    m_scrollVLargeChange = value;
                    m_bHScrollBarNeedsUpdating = m_bVScrollBarNeedsUpdating = true;
                    UpdateLayout();
                }
            }
        }
        #endregion

        #region ScrollH
        /// <summary>
        /// Called when ColumnsChanged event is fired
        /// </summary>
        protected internal virtual void OnColumnsChanged(ColumnsChangedEventArgs e)
        {
            // Row heights may depend on columns, so they are recalculated even during
            // initialization.
            RecalculateAutoRows();

            // Inside an init block the active column is not adjusted; EndInit clamps it, and
            // callers such as the column drop remap it themselves.
            if (IsInit) return;

            // Only inserts and removals at or before the active column affect its index.
            if (e.Type != ChangeType.Other && e.Index <= m_activeColumnIndex)
            {
                // With the active column at 3, an insert at 1 makes it 4.
                if (e.Type == ChangeType.Insert)
                {
                    m_activeColumnIndex++;
                }
                else
                {
                    // A removal at 1 makes 3 into 2; removing the active column itself keeps the
                    // index, which then points at the next column.
                    if (e.Index < m_activeColumnIndex)
                    {
                        m_activeColumnIndex--;
                    }
                    // If the active column was the last and got removed, nothing stays active.
                    if (m_activeColumnIndex >= m_colColumns.Count)
                    {
                        m_activeColumnIndex = -1;
                    }
                    // The horizontal range shrinks after a removal, so the position is clamped
                    // again.
                    ScrollHUpdate(ScrollHPos);
                }
            }
            // Any column change relayouts and reapplies auto sizing.
            UpdateLayout();
            m_bHScrollBarNeedsUpdating = true;
            UpdateAutoColumns();
            AutoResizeColumns();
            AutoResizeRows();

        }

        #region ScrollHVisible
        /// <summary>
        /// Gets/sets whether HScrollBar is visible
        /// </summary>
        [Browsable(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
        public bool ScrollHVisible
        {
            get
            {
                // Reads false until the bar wrapper exists, whatever was last assigned.
                if (m_hScrollBar == null) 
                    return false;
                return m_hScrollVisible;
            }
            // The wrapper is shown or hidden when it exists, and the flag is kept either way.
            protected set
            {
                if (m_hScrollBar != null)
                    m_hScrollBar.Visible = value;
                m_hScrollVisible = value;
            }
        }
        #endregion

        // number of pixels of width used for the scrollbar border, which is drawn as part of the grid and not of the control
        internal int ScrollbarBorder
        {
            get
            {
                // One pixel at 96 DPI scaled by the static horizontal DPI and truncated: 1 at 96
                // and also at 144 DPI (1.5 truncates to 1), 0 without a border.
                return (this.BorderStyle == BorderStyle.None) ? 0 : (int)(_DPIx / 96F);
            }
        }

        #region ScrollHSetBounds
        /// <summary>
        /// Lays the horizontal bar along the bottom, overlapping the left, right and bottom border
        /// by ScrollbarBorder.
        /// </summary>
        private void ScrollHSetBounds()
        {
            int border = this.ScrollbarBorder;
            Rectangle r = CalculateClientRect();
            // A client area of (1, 1, 198, 98) with a 1 px border and a 12 px bar gives (0, 88,
            // 200, 12).
            m_hScrollBar.Bounds = new Rectangle(r.X - border, r.Bottom - m_iScrollHeight + border, r.Width + 2 * border, m_iScrollHeight);
        }
        #endregion

        #region ScrollHUpdate
        /// <summary>
        /// Updates HScrollBar to mathc parameters of the grid
        /// </summary>
        /// <param name="value">Value of the scrolled area.</param>
        private void ScrollHUpdate(int value)
        {
            // Nothing to size during initialization or before the bar exists.
            if (IsInit || m_hScrollBar == null)
                return;

            //calculate width

            // 3D: increase following line by buttons width 
            int WidthColumns = Columns.m_ColumnDistances[Columns.Count];
            
            // Width of the docked columns, the entry at the docked count of the cumulative
            // offsets; 0 when the docked count is past the end.
            int DockedWidth = 0;
            if (this.Columns.m_ColumnDistances.Length > this.DockedColumns)
            {
                DockedWidth = this.Columns.m_ColumnDistances[this.DockedColumns];
            }
            
            // Width taken by a visible vertical bar, less the border it overlaps.
            int vScrollBarWidth = ScrollVVisible ? ScrollWidth - this.ScrollbarBorder : 0;
            // Page width for the horizontal bar, at least 1.
            int HScrollSectionWidth = Width - DockedWidth - vScrollBarWidth - 10;
            if (HScrollSectionWidth < 1) HScrollSectionWidth = 1;

            m_hScrollBar.Minimum = 0;
            // The maximum is arranged so that Maximum - LargeChange + 1, the highest reachable
            // value, equals the content width plus bar width and free space minus the client
            // width: columns 500 px wide, Width 300 (client 298), an 11 px bar, no docking and no
            // free space give page 279, maximum 491 and highest value 213.
            int max = WidthColumns + HScrollSectionWidth + vScrollBarWidth;
                if(this.m_cxFreeSpaceWidth>0)
                {
                    max+=this.m_cxFreeSpaceWidth;
                }
                max-=this.CalculateClientRect().Width;
                max--;//last border
                if(max<0)
                { 
                    max=0;
                }
            // When the range shrinks, the value moves back by the same amount so the view keeps
            // its right edge in place.
            int valueAdjustment = max-m_lastHMaximum;
            if (valueAdjustment < 0)
            {
                value += valueAdjustment;
            }
            // Remembered so the next update can compare with it.
            m_hScrollBar.Maximum = max;
            m_lastHMaximum = max;
            if (m_hScrollBar.Maximum < 0)
                m_hScrollBar.Minimum = 0;
            // The page equals the visible scrollable width.
            m_hScrollBar.LargeChange = HScrollSectionWidth;

            // The value is clamped into the new range before it is applied.
            if (value > m_hScrollBar.Maximum)
            {
                value = m_hScrollBar.Maximum;
            }
            if (value < m_hScrollBar.Minimum)
            {
                value = m_hScrollBar.Minimum;
            }
            // Goes through ScrollHPos so right-to-left mirroring applies; the bar raises
            // ValueChanged if the value changed.
            ScrollHPos = value;
            // The delta base is resynced, so the next OnScrollHorizontal measures from the value
            // applied here.
            s_scrollLastH = m_hScrollBar.Value;

            // The range is current until something flags it again.
            m_bHScrollBarNeedsUpdating = false;

            // also set 
            this.ScrollVSetBounds();
        }
        #endregion

        #region ShowScrollH
        /// <summary>
        /// Creates horizontal scrollbar if isnt created 
        /// and turns its visibility on/off
        /// </summary>
        /// <param name="bShow">Specifies whether scroll bar will be visible</param>
        private void ShowScrollH(bool bShow)
        {
            // Shows or hides the horizontal bar, creating its wrapper on first show; a disallowed
            // bar is created but kept hidden.
            bool bAllowHorScroll = (m_scrollBars & ScrollBars.Horizontal) == ScrollBars.Horizontal;
            // Hiding the bar frees the bottom strip, so a visible vertical bar is lengthened.
            if (bShow == false && this.ScrollHVisible)
            {
                this.ScrollHVisible = false;
                if (this.ScrollVVisible)
                {
                    // update vscrollbar
                    this.ScrollVSetBounds();
                }
            }
            else if (bShow && this.ScrollHVisible == false)
            {
                // The wrapper wraps the user-supplied control if one was set, otherwise a new
                // standard HScrollBar.
                if (m_hScrollBar == null)
                {
                    if (m_hScrollBarRenvaren == null)
                        m_hScrollBar = new ScrollbarWrapper(new HScrollBar(), System.Windows.Forms.ScrollOrientation.HorizontalScroll);
                    else
                        m_hScrollBar = new ScrollbarWrapper(m_hScrollBarRenvaren, System.Windows.Forms.ScrollOrientation.HorizontalScroll);

                    // Bars never take focus by tabbing and are placed by hand, not docked.
                    m_hScrollBar.TabStop = false;
                    m_hScrollBar.Dock = DockStyle.None;

                    //layout
                    this.ScrollHSetBounds();

                    //range
                    m_hScrollBar.SmallChange = s_nScrollHSmallChange;
                    // The range is set before the bar is attached, starting from position 0.
                    ScrollHUpdate(0);

                    // add (steals the focus)
                    m_hScrollBar.Attach(this);

                    // listeners
                    m_hScrollBar.ValueChanged += new EventHandler(this.ScrollHandler);
                    // ScrollHandler reacts to value changes, ScrollResize to size changes and
                    // ScrollVisible to visibility changes.
                    m_hScrollBar.Resize += new EventHandler(this.ScrollResize);
                    m_hScrollBar.VisibleChanged += new ScrollVisibleEventHandler(this.ScrollVisible);

                    // fix overlapping whith the V-ScrollBar
                    m_hScrollBar.BringToFront();
                    // The vertical bar is brought in front last, so it covers the shared corner.
                    if (m_vScrollBar != null)
                        m_vScrollBar.BringToFront();
                }
                else
                {
                    // layout
                    ScrollHSetBounds();
                    
                    // The bottom strip changes the vertical bar's length and range.
                    if (bAllowHorScroll)
                        // vscrollbar boundaries
                        m_bVScrollBarNeedsUpdating = true;
                }

                // The bar shows only when horizontal scrolling is allowed.
                this.ScrollHVisible = bAllowHorScroll;

                if (this.ScrollVVisible)
                {
                    // vscrollbar boundaries
                    ScrollVSetBounds();
                }
            }
        }
        #endregion
        
        #region OnScrollHorizontal
        /// <summary>
        /// Reacts on Value Changed event
        /// Sets flag of HScrollBar and fires event Scroll
        /// </summary>
        /// <param name="e">ScrollEventArgs</param>
        private void OnScrollHorizontal(ScrollEventArgs e)
        {
            // Reports a horizontal scroll: sets the Edge flags for Scroll handlers and records the
            // pixel delta since the last known value.
            int value = m_hScrollBar.Value;
            e.Type |= ScrollType.Horizontal;
            // Left when at 0, Right once past the last full page.
            if (value <= 0)
            {
                e.Edge |= ScrollEdge.Left;
            }
            else if (value > (m_hScrollBar.Maximum - m_hScrollBar.LargeChange))
            {
                e.Edge |= ScrollEdge.Right;
            }
            
            // value stores current scrollbar position
            // s_scrollLastH contains delta
            SetChangeScroll(value - s_scrollLastH, 0);
            s_scrollLastH = value;
        }
        #endregion

        #region ScrollHPos
        /// <summary>
        /// Sets/gets HScrollBars position
        /// </summary>
        [Browsable(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
        public int ScrollHPos
        {
            // horizontal scrollbar is visible if min < value < max - largechange
            // scrolling back also depends on the minimum, which shouldn't be 0 for a multiple columns grid
            get
            {
                if (m_hScrollBar != null)
                {
                    // In right-to-left layout the position is mirrored: with maximum 491 and page
                    // 279 the highest value is 213, so a bar value of 13 reads as 200.
                    if (this.RightToLeft) return m_hScrollBar.Maximum - m_hScrollBar.LargeChange + 1 - m_hScrollBar.Value;
                    else return m_hScrollBar.Value;
                }
                return 0;
            }

            set
            {
                if (m_hScrollBar != null)
                {
                    if (this.RightToLeft)
                    {
                        // The inverse mirror: setting 200 stores 213 - 200 = 13.
                        int i = (m_hScrollBar.Maximum - m_hScrollBar.LargeChange + 1) - value;
                        if (i < 0 && m_hScrollBar.Value == 0)
                        {
                            // when there's a need to move -1 px beyond the left edge in rtl mode, refresh manually
                            this.ScrollHandler(m_hScrollBar, EventArgs.Empty);

                            // now the changes are rendered
                            m_drawState = DrawState.Scrolled;
                        }
                        m_hScrollBar.Value = i < 0 ? 0 : i;
                    }
                    else
                    {
                        m_hScrollBar.Value = value;
                    }
                }
            }
        }
        #endregion
        
        #endregion

        #region ScrollV
        /// <summary>
        /// Last vertical bar value seen by OnScrollVertical, used to compute the row delta of the
        /// next scroll.
        /// </summary>
        private int m_scrollLastV;

        #region OnRowsChanged
        /// <summary>
        /// Updates scrollbars, after the count of rows of Grid is changed
        /// </summary>
        /// <param name="index">Index of changed row</param>
        /// <param name="change">Type of changes</param>
        internal void OnRowsChanged(int index, ChangeType change)
        {
            // During initialization EndInit clamps the indexes and relayouts once instead.
            if (IsInit)
                return;


            // Changes at or before the active row shift or reset the active and edited rows.
            if (change != ChangeType.Other && index <= m_activeRowIndex)
            {
                // An insert before the active row moves it down by one; an insert at the active
                // index leaves the new row active.
                if (change == ChangeType.Insert)
                {
                    // An index of -1 means the whole collection changed and resets the position.
                    if (index < m_activeRowIndex)
                    {
                        m_activeRowIndex++;
                    }
                    // An index past the end, or -1, clears the active row.
                    if (m_activeRowIndex >= m_colRows.Count || index == -1)
                    {
                        m_activeRowIndex = -1;
                    }
                    // The edited row moves the same way; if it leaves the range the edit is
                    // dropped without committing.
                    if (index < m_nEditedRow)
                    {
                        m_nEditedRow++;
                    }
                    if (m_nEditedRow >= m_colRows.Count || index == -1)
                    {
                        m_nEditedRow = m_nEditedColumn = -1;
                        m_bIsInEditMode = false;
                    }
                }
                else if (change == ChangeType.Clear)
                {
                    // The rows are gone before the editor hides: hiding it can paint at once, and
                    // that paint must not look up the cleared active row.
                    this.m_activeRowIndex = -1;
                    if (this.EditingTextBox != null && (this.EditingTextBox.Visible || this.m_bIsInEditMode))
                    {
                        this.EditingTextBox.Hide();
                    }
                    // A visible custom editor of the active column is hidden too.
                    if (Columns.Count > 0)
                    {
                        Column col = Columns[m_activeColumnIndex];
                        if (col.CellEditCustomControl != null)
                        {
                            if (col.CellEditCustomControl.Visible || m_bIsInEditMode)
                            {
                                col.CellEditCustomControl.Hide();
                            }
                        }
                    }
                    this.m_bIsInEditMode = false;
                    // After a clear nothing is active or edited.
                    this.m_activeColumnIndex = this.m_activeRowIndex = this.m_nEditedColumn = this.m_nEditedRow = -1;
                }
                else
                {
                    // A removal before the active row moves it up by one; removing the active row
                    // itself keeps the index, which then points at the next row.
                    if (index < m_activeRowIndex)
                    {
                        m_activeRowIndex--;
                    }
                    if (m_activeRowIndex >= m_colRows.Count || index == -1)
                    {
                        m_activeRowIndex = -1;
                    }
                    if (index < m_nEditedRow)
                    {
                        m_nEditedRow--;
                    }
                    if (m_nEditedRow >= m_colRows.Count || index == -1)
                    {
                        m_nEditedRow = m_nEditedColumn = -1;
                        m_bIsInEditMode = false;
                    }
                }
            }

            // The row count changed, so the vertical range is recomputed at once.
            ScrollVUpdate(ScrollVPos);

            UpdateLayout();
        }
        #endregion
        
        #region ScrollVVisible
        /// <summary>
        /// Gets/sets whether VScrollBar is visible
        /// </summary>
        [DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), Browsable(false)]
        public bool ScrollVVisible
        {
            get
            {
                // Reads false until the bar wrapper exists.
                if (m_vScrollBar == null) return false;
                return m_vScrollVisible;
            }
            // The flag is kept even when no wrapper exists yet.
            protected set
            {
                if (m_vScrollBar != null) m_vScrollBar.Visible = value;
                m_vScrollVisible = value;
            }
        }
        #endregion

        #region ScrollVSetBounds
        /// <summary>
        /// Lays the vertical bar along the left or right side, overlapping the top and bottom
        /// border and stopping above a visible horizontal bar.
        /// </summary>
        private void ScrollVSetBounds()
        {
            int border = this.ScrollbarBorder;
            Rectangle r = CalculateClientRect();
            // Full client height plus both borders; a 98 px client with a 1 px border gives 100.
            int h = r.Height + (2 * border);

            // The horizontal bar owns the bottom strip, so the vertical bar is shortened by its
            // height.
            if (m_hScrollBar != null && ScrollHVisible)
            {
                h -= m_iScrollHeight;
            }
            if (m_vScrollBar != null)
            {
                // RightToLeftVScroll picks the side; the bar overlaps the border on that side.
                m_vScrollBar.Bounds = new Rectangle(RightToLeftVScroll ? r.X - border : r.Right - m_iScrollWidth + border, r.Y - border, m_iScrollWidth, h);
            }
        }
        #endregion
		
        #region GetLastVisibleRowsCount
        /// <summary>
        /// Counts how many rows fit at the bottom of the list, walking up from the last row, then
        /// subtracts 2; callers use it as the size of the last page.
        /// </summary>
        private int GetLastVisibleRowsCount()
        {
            int height = CalculateClientRect().Height;
            int pageRows = 0;
            int index;
            int dockedRows = this.DockedRows;

            // remove height of the column header
            if (ColumnHeadersVisible)
            {
                height -= ColumnHeaderHeight;
            }

            // remove space needed for the HScrollBar
            if (ScrollHVisible)
            {
                height -= ScrollHeight - ScrollbarBorder;
            }

            // remove space needed for docked rows
            if (dockedRows > 0)
            {
                height -= this.GetDockedRowsHeight();
            }

            // Check 
            if (height < 0)
            {
                return 0;
            }

            // Starts one past the last row and walks upward.
            index = Rows.Count;
            
            int rowHeight = 0;

            // The row that overflows is counted too: with 100 px free and 16 px rows, counting
            // stops after the 7th row at -12, and 7 - 2 gives 5.
            while ((0 <= height) && (index > -1))
            {
                index--;

                rowHeight = Rows[index].Height;

                // Hidden rows take no space and are not counted.
                if (rowHeight > 0)
                {
                    pageRows++;
                    height -= rowHeight;
                }
            }

            // Last visible row is before edge
            pageRows -= 2;

            // At least 0 rows
            if (pageRows < 0)
            {
                pageRows = 0;
            }

            return pageRows;
        }
        #endregion

        #region ScrollVUpdate
        /// <summary>
        /// Updates VScrollBar to match changes in size of the grid
        /// </summary>
        /// <param name="value">value of scroll area</param>
        private void ScrollVUpdate(int value)
        {
            // Check for invalid calls.
            if (IsInit || m_vScrollBar == null)
            {
                // Nothing to size during initialization or before the bar exists.
                return;
            }

            // Compute the count of rows
            int rowsCount = this.DelayLoad && (this.ExpectedRows > -1) ? this.ExpectedRows : m_colRows.VisibleCount;

            // Compute the number of rows pre of post the visible area
            // Take care of rows with 0 height
            int iPreLast = rowsCount - m_cDockedRows - 1 - this.GetLastVisibleRowsCount();

            // Compute the LargeChange parameter
            int iLargeChange = m_scrollVLargeChange > 0 ? m_scrollVLargeChange : (m_colCells.GetLength(0) - (ColumnHeadersVisible ? 1 : 0) - DockedRows - 1);
            
            // The row count is ExpectedRows while delayed loading has an estimate and the loaded
            // visible rows otherwise; iPreLast, the count minus docked rows, one more and the last
            // page, is the highest scroll value; the default page is the displayed cell rows minus
            // header, docked rows and one partial row, at least 1.
            if (iLargeChange < 1)
            {
                iLargeChange = 1;
            }
            
            // Set miniumum
            m_vScrollBar.Minimum = 0;
            // The page size is applied before the maximum.
            m_vScrollBar.LargeChange = iLargeChange;
            
            // Manage visiblility.
            if (iPreLast <= 0)
            {
                // Nothing to scroll: the bar is hidden, reset and its range zeroed.
                this.ScrollVVisible = false;
                this.ScrollVPos = 0;
                this.m_bHScrollBarNeedsUpdating = true;
                // A hidden bar keeps an empty range so later reads of it see no scrollable rows.
                m_vScrollBar.LargeChange = 0;
                m_vScrollBar.Maximum = 0;
                return;
            }

            // Fix the maximum
            int max = iPreLast + iLargeChange - 1;

            // The maximum is iPreLast + page - 1, so the highest reachable value equals iPreLast:
            // 94 rows beyond the first page and a page of 8 give 101.
            if (max <= 0)
            {
                max = 0;
            }
            else if (m_scrollVFullPage && ((max + 1) % iLargeChange != 0))
            {
                // Full-page mode rounds Maximum + 1 up to a multiple of the page: 102 leaves 6, so
                // the maximum becomes 103 and the range covers 13 whole pages.
                max += iLargeChange - ((max + 1) % iLargeChange);
            }

            // Set the maximum
            m_vScrollBar.Maximum = max;

            // Fix the value
            if (value > iPreLast)
            {
                // The value is clamped to the highest useful value and to 0.
                value = iPreLast;
            }
            if (value < 0)
            {
                value = 0;
            }

            // Set the value
            this.m_vScrollBar.Value = value;
            // Assigning an unchanged value raises no ValueChanged, so the scrolled state and
            // ScrollHandler are applied directly to repaint and notify.
            m_drawState = DrawState.Scrolled;
            ScrollHandler(this.m_vScrollBar, EventArgs.Empty);

            // Show the bar.
            ShowScrollV(true);

            // The range is current until something flags it again.
            m_bVScrollBarNeedsUpdating = false;
        }
        #endregion
        
        #region ShowScrollV
        /// <summary>
        /// Creates vertical scrollbar and shows/hides it
        /// </summary>
        private void ShowScrollV(bool bShow)
        {
            // Shows or hides the vertical bar, creating its wrapper on first show; a disallowed
            // bar is created but kept hidden.
            bool bAllowVertScroll = (m_scrollBars & ScrollBars.Vertical) == ScrollBars.Vertical;
            // Hiding the bar also scrolls to the top, and the horizontal range, which depends on
            // the bar's width, is flagged.
            if (bShow == false && ScrollVVisible)
            {
                // scrollbar is visible, off visibility
                ScrollVVisible = false;
                // Going through ScrollVPos keeps the delta tracking in OnScrollVertical
                // consistent.
                ScrollVPos = 0;
                if (m_hScrollBar != null && ScrollHVisible)
                {
                    m_bHScrollBarNeedsUpdating = true;
                }
            }
            else if (bShow && !ScrollVVisible)
            {
                // The wrapper wraps the user-supplied control if one was set, otherwise a new
                // standard VScrollBar.
                if (m_vScrollBar == null)
                {
                    if (m_vScrollBarRenvaren == null)
                        m_vScrollBar = new ScrollbarWrapper(new VScrollBar(), System.Windows.Forms.ScrollOrientation.VerticalScroll);
                    else
                        m_vScrollBar = new ScrollbarWrapper(m_vScrollBarRenvaren, System.Windows.Forms.ScrollOrientation.VerticalScroll);
                    // Bars never take focus by tabbing and are placed by hand.
                    m_vScrollBar.TabStop = false;
                    m_vScrollBar.Dock = DockStyle.None;
                    // scrollbar isn't created yet
                    // create the scrollbar
                    //layout
                    ScrollVSetBounds();
                    // ranges
                    m_vScrollBar.SmallChange = 1;
                    // The range is filled in by the next Validate through ScrollVUpdate.
                    m_bVScrollBarNeedsUpdating = true;
                    // add
                    m_vScrollBar.Attach(this);
                    // listeners
                    m_vScrollBar.ValueChanged += new EventHandler(this.ScrollHandler);
                    // The same three listeners as the horizontal bar.
                    m_vScrollBar.Resize += new EventHandler(this.ScrollResize);
                    m_vScrollBar.VisibleChanged += new ScrollVisibleEventHandler(this.ScrollVisible);
                    // fix overlapping with H-ScrollBar
                    m_vScrollBar.BringToFront();
                }
                else
                {
                    // layout
                    ScrollVSetBounds();
                }

                // The bar shows only when vertical scrolling is allowed; when shown, both ranges
                // must be recomputed because the bar takes width.
                ScrollVVisible = bAllowVertScroll;
                if (bAllowVertScroll)
                {
                    m_bVScrollBarNeedsUpdating = true;
                    if (m_hScrollBar != null)
                    {
                        m_bHScrollBarNeedsUpdating = true;
                    }
                }
            }
        }
        #endregion

        #region OnScrollVertical
        /// <summary>
        /// Reacts on Value Changed event
        /// Sets flag of VScrollBar and fires event Scroll
        /// </summary>
        /// <param name="e">ScrollEventArgs</param>
        private void OnScrollVertical(ScrollEventArgs e)
        {
            // Reports a vertical scroll: sets the Edge flags for Scroll handlers and records the
            // row delta since the last known value.
            int value = m_vScrollBar.Value;
            e.Type |= ScrollType.Vertical;
            if (value <= 0)
            {
                e.Edge |= ScrollEdge.Top;
            }
            else if (value > (m_vScrollBar.Maximum - m_vScrollBar.LargeChange))
            {
                e.Edge |= ScrollEdge.Bottom;
            }

            // The delta is in visible rows, matching what SetChangeScroll and FastScroll expect.
            SetChangeScroll(0, value - m_scrollLastV);
            m_scrollLastV = value;                                
        }
        #endregion

        #region ScrollVPos
        /// <summary>
        /// Gets/sets position of VScrollBar
        /// </summary>
        [DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), Browsable(false)]
        public int ScrollVPos
        {
            get
            {
                // The value counts visible non-docked rows scrolled past the top; 0 while no bar
                // exists.
                if (m_vScrollBar != null)
                {
                    return m_vScrollBar.Value;
                }
                return 0;
            }

            set
            {
                // Writes are ignored while no bar exists; an actual change raises ValueChanged and
                // so ScrollHandler.
                if (m_vScrollBar != null) m_vScrollBar.Value = value;
            }
        }
        #endregion

        #region TopmostRowIndex
        /// <summary>
        /// Gets/sets index of the row that is the top of the visible rows
        /// </summary>
        [DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), Browsable(false)]
        public int TopmostRowIndex
        {
            get
            {
                return m_nTopmostRowIndex;
            }
            set
            {
                // Sets the first scrolled row by index, clamped to the last row that can still
                // fill the page, and converts it to a scroll value.
                if (m_nTopmostRowIndex != value)
                {
                    if (m_colRows != null)
                    {
                        // The height left for scrolled rows decides how far down the top row may
                        // go.
                        int height = CalculateClientRect().Height;

                        if (ColumnHeadersVisible)
                        {
                            height -= ColumnHeaderHeight;
                        }
                        
                        if (DockedRows > 0)
                        {
                            height -= this.GetDockedRowsHeight();
                        }

                        if (ScrollHVisible)
                        {
                            height -= ScrollHeight - this.ScrollbarBorder;
                        }

                        // The collection finds the last row index that can be on top while the
                        // page stays full.
                        int iMaxVisibleRowIndex = m_colRows.GetLastAvailableVisibleRowIndex(height);
                        if (value > iMaxVisibleRowIndex) value = iMaxVisibleRowIndex;
                    }
                    // The clamped index is stored first.
                    m_nTopmostRowIndex = value;
                    // The scroll value is the number of visible rows before the new top minus the
                    // docked rows: one docked row and a top row 10 with one hidden row above give
                    // 9 - 1 = 8.
                    ScrollVPos = Rows.GetVisibleRowsUpTo(m_nTopmostRowIndex) - DockedRows;
                }
            }
        }
        #endregion
        #endregion

        #region TouchScrolling
        /// <summary>
        /// Gets/sets information whether the grid supports touch screen scrolling
        /// </summary>
        [Category("Behavior"), DefaultValue(false)]
        public bool TouchScrolling
        {
            get
            {
                return m_bEnableTouchScrolling;
            }
            set
            {
                // Switches on the touch handling in OnMouseDown, OnMouseMove and OnMouseUp.
                m_bEnableTouchScrolling = value;
            }
        }

        /// <summary>
        /// Gets/sets sensitivity of the touch screen movements - a number of pixels the pen has to move before scrolling is started
        /// </summary>
        [Category("Behavior"), DefaultValue(15)]
        public int TouchSensitivity
        {
            get
            {
                return m_touchSensitivity;
            }
            set
            {
                // Pixels of movement, multiplied by ScaleFactor, before a touch drag starts
                // scrolling.
                m_touchSensitivity = value;
            }
        }

        /// <summary>
        /// Gets/sets touch scrolling direction
        /// </summary>
        [Category("Behavior")]
        public TouchScrollDirection TouchScrollDirection
        {
            get
            {
                return m_touchScrollDirection;
            }
            set
            {
                // Inverse makes the content follow the finger vertically; horizontal scrolling
                // does not use it.
                m_touchScrollDirection = value;
            }
        }

        /// <summary>
        /// Keeps the default Inverse value out of designer code.
        /// </summary>
        protected virtual bool ShouldSerializeTouchScrollDirection()
        {
            return (this.m_touchScrollDirection != TouchScrollDirection.Inverse);
        }
        #endregion

        #region VScrollBar
        /// <summary>
        /// The type converter lets the designer offer controls to use as the vertical bar.
        /// </summary>
        [TypeConverter(typeof(ScrollBarTypeConverter))]
        [Category("ScrollBars")]
        public Control VScrollBar
        {
            get
            {
                return m_vScrollBarRenvaren;
            }
            set
            {
                // Replacing the control discards the old wrapper after resetting the position;
                // ShowScrollV then builds a wrapper around the new control, or around a standard
                // bar when null.
                if (!ReferenceEquals(m_vScrollBarRenvaren, value))
                {
                    // Destroy the old scroll bar by setting the value to 0.
                    ScrollVPos = 0;
                    // The new control is stored before the wrapper is rebuilt because ShowScrollV
                    // reads it.
                    m_vScrollBarRenvaren = value;
                    // Reset the scrollbar so that it will be created later.
                    if (m_vScrollBar != null)
                    {
                        // Detaching removes the old bar from the grid, and its listeners are
                        // unhooked so it cannot call back.
                        m_vScrollBar.Detach();
                    }
                    if (m_vScrollBar != null)
                    {
                        m_vScrollBar.ValueChanged -= new EventHandler(this.ScrollHandler);
                        m_vScrollBar.Resize -= new EventHandler(this.ScrollResize);
                        m_vScrollBar.VisibleChanged -= new ScrollVisibleEventHandler(this.ScrollVisible);
                    }
                    // Null makes ShowScrollV create a fresh wrapper.
                    m_vScrollBar = null;

                    // Update the layout.
                    m_bVScrollBarNeedsUpdating = true;
                    // The new bar is shown at once and sized on the next Validate.
                    ShowScrollV(true);
                    UpdateLayout();
                }
            }
        }
        #endregion

        #region HScrollBar
        /// <summary>
        /// Same replacement sequence as VScrollBar for the horizontal bar.
        /// </summary>
        [TypeConverter(typeof(ScrollBarTypeConverter))]
        [Category("ScrollBars")]
        public Control HScrollBar
        {
            get
            {
                return m_hScrollBarRenvaren;
            }
            set
            {
                if (!ReferenceEquals(m_hScrollBarRenvaren, value))
                {
                    // Destroy the old scroll bar by setting the value to 0.
                    ScrollHPos = 0;
                    m_hScrollBarRenvaren = value;
                    // Reset the scrollbar so that it will be created later.
                    if (m_hScrollBar != null)
                    {
                        m_hScrollBar.Detach();
                    }
                    if (m_hScrollBar != null)
                    {
                        m_hScrollBar.ValueChanged -= new EventHandler(this.ScrollHandler);
                        m_hScrollBar.Resize -= new EventHandler(this.ScrollResize);
                        m_hScrollBar.VisibleChanged -= new ScrollVisibleEventHandler(this.ScrollVisible);
                    }
                    m_hScrollBar = null;

                    // Update the layout.
                    m_bHScrollBarNeedsUpdating = true;
                    ShowScrollH(true);
                    UpdateLayout();
                }
            }
        }
        #endregion
        #endregion

        #region DataBinding
        /// <summary>
        /// Bound list or list source; the rows are built from it through m_listManager.
        /// </summary>
        private object m_dataSource;

        /// <summary>
        /// Gets/Sets datasource of SmartGrid
        /// </summary>
        [AttributeProvider(typeof(IListSource)), RefreshProperties(RefreshProperties.Repaint)]
        [Category("Data"), Description("Indicates the source of data for the SmartGrid control.")]
        public object DataSource
        {
            get
            {
                return m_dataSource;
            }
            set
            {
                // Loading restarts from the first list item before binding.
                m_nRowsLoaded = 0;
                BindTo(value);
            }
        }

        protected virtual bool ShouldSerializeDataSource()
        {
            return (this.m_dataSource != null);
        }

        /// <summary>
        /// Unhooks the bound list's change notifications and the manager's CurrentChanged;
        /// ListChanged exists only on IBindingList lists.
        /// </summary>
        private void RemoveActiveHandlers()
        {
            if (m_listManager != null)
            {
                if (m_listManager.List is IBindingList)
                {
                    ((IBindingList)m_listManager.List).ListChanged -= new ListChangedEventHandler(this.OnListChanged);
                }
                m_listManager.CurrentChanged -= new EventHandler(this.OnListCurrentChanged);
            }
        }
        /// <summary>
        /// Hooks the same two events; lists that are not IBindingList give no change notifications,
        /// so only position changes are tracked.
        /// </summary>
        private void SetActiveHandlers()
        {
            if (m_listManager != null)
            {
                if (m_listManager.List is IBindingList)
                {
                    ((IBindingList)m_listManager.List).ListChanged += new ListChangedEventHandler(this.OnListChanged);
                }
                m_listManager.CurrentChanged += new EventHandler(this.OnListCurrentChanged);
            }
        }

        /// <summary>
        /// Manager of the bound list; its Position is kept in step with the active row.
        /// </summary>
        CurrencyManager m_listManager = null;
        /// <summary>
        /// Field mapping used to build rows, from the reader or from the bound item properties.
        /// </summary>
        Mapping m_mapLast = null;
        /// <summary>
        /// Binds to a new source: clears selection and edit state, rebuilds the rows, swaps the
        /// list handlers and recreates columns when AutoColumns is on.
        /// </summary>
        private void BindTo(object dataSource)
        {
            try
            {
                // Clearing through OnRowsChanged first hides editors and resets the active and
                // edited indexes.
                OnRowsChanged(-1, ChangeType.Clear);
                // Paired with the finally block, which relayouts once at the end.
                BeginInit();
                // With AutoColumns the existing columns are discarded; nothing is active while
                // they are cleared.
                if (AutoColumns)
                {
                    ActivateCell(-1, -1);
                    m_colColumns.Clear();
                }

                // Without a BindingContext, before the grid has a parent, the source is only
                // stored; OnBindingContextChanged binds it later.
                if (this.BindingContext != null)
                {

                    // Null unbinds and leaves the grid empty; the finally block still runs
                    // EndInit.
                    if (dataSource == null)
                    {
                        // Handlers come off before the manager is dropped.
                        RemoveActiveHandlers();
                        m_listManager = null;
                        m_dataSource = null;
                        ReloadDataSource();
                        return;
                    }
                    else
                    {
                        // Other kinds of source are rejected before any binding state changes.
                        if (!(dataSource is IList) && !(dataSource is IListSource))
                        {
                            throw new ArgumentException("Not an IList or IListSource");
                        }

                        // Handlers of an earlier source are removed before the new manager
                        // replaces it.
                        RemoveActiveHandlers();
                        m_dataSource = dataSource;
                        // The empty data member binds to the list itself; the BindingContext
                        // returns a CurrencyManager for it.
                        m_listManager = (CurrencyManager)this.BindingContext[dataSource,null];
                        // The manager's view is refreshed before rows are built from it.
                        m_listManager.Refresh();
                        ReloadDataSource();
                        SetActiveHandlers();
                        int iCount = ((ICollection)this.BindingContext).Count;
                    }
                }
                else
                {
                    // Stored for OnBindingContextChanged to bind later.
                    m_dataSource = dataSource;
                }
                // One column per property of the bound items, using the display name as header and
                // the property name as data member.
                if (AutoColumns && m_listManager != null)
                {
                    PropertyDescriptorCollection props = m_listManager.GetItemProperties();
                    for (int i = 0; i < props.Count; i++)
                    {
                        PropertyDescriptor property = props[i];
                        string name = property.DisplayName;
                        int width = DefaultColumnWidth;

                        // Width of a column set according to the column name
                        if (AutoColumnWidth)
                        {
                            // 60 by 8 is kept only if measuring does not assign a size.
                            SizeF textSize = new SizeF(60, 8);
                            using (Graphics e = this.CreateGraphics())
                            {
                                textSize = e.MeasureString(name, HeaderFont);
                            }

                            // The measured text width plus 8 px: a 52.3 px header measures to 52 +
                            // 8 = 60.
                            width = (int)textSize.Width + 4 + 4;
                        }

                        m_colColumns.Add(new Column(width, props[i].DisplayName, props[i].Name));
                    }
                }
            }
            finally
            {
                EndInit();
            }
        }

        /// <summary>
        /// Rebuilds all rows from the bound list, or loads the first part under DelayLoad, and then
        /// restores the previous top row.
        /// </summary>
        private void ReloadDataSource()
        {
            // Saved first, because clearing the rows changes the top row.
            int iSaveTopmostRowIndex = TopmostRowIndex;
            // The collection's m_resetVScrollBar flag is off only during this Clear.
            m_colRows.m_resetVScrollBar = false;
            m_colRows.Clear();
            m_colRows.m_resetVScrollBar = true;
            if (m_listManager != null)
            {
                // The mapping is rebuilt from the current item properties, so schema changes are
                // picked up.
                m_mapLast = new Mapping(m_listManager.GetItemProperties());

                // Without delayed loading one row is added per list item; the Row constructor is
                // given the manager and the collection, not an index.
                if (DelayLoad == false)
                {
                    for (int i = 0; i < m_listManager.List.Count; i++)
                    {
                        Row row = new Row(this.RowHeight, m_listManager, m_colRows, m_mapLast);
                        m_colRows.Add(row);
                    }
                }
                else
                {//delay load
                    // With delayed loading, counting restarts and rows are loaded until the saved
                    // top row exists.
                    m_nRowsLoaded = 0;
                    DoDelayLoad(iSaveTopmostRowIndex);
                }
            }
            // TopmostRowIndex clamps the saved index and sets the scroll value.
            TopmostRowIndex = iSaveTopmostRowIndex;
        }

        /// <summary>
        /// Adds a row, called from OnListChanged
        /// </summary>
        /// <param name="index">row index</param>
        private void AddRow(int index)
        {
            // Called for ItemAdded; a row is appended only while the grid has fewer rows than the
            // list.
            if (m_listManager != null && m_colRows != null)
            {
                // If the grid already has as many rows as the list, only the position and scroll
                // updates run.
                if (m_colRows.Count < m_listManager.Count)
                {
                    // The collection is reset before the new row is built.
                    m_colRows.Reset();
                    Row row = new Row(RowHeight, m_listManager, m_colRows, m_mapLast);
                    m_colRows.Add(row);
                    if (this.DataSource != null && this.DelayLoad)
                    {
                        // Delayed loading counts the appended item as loaded.
                        m_nRowsLoaded++;
                    }
                }
                else
                {
                    // Nothing to add, so only the scroll range and layout are refreshed.
                    OnRowsChanged(index, ChangeType.Other);
                }
            }
            else
            {
                // Some eerorneous progress
                ReloadDataSource();
            }
        }

        /// <summary>
        /// Deletes row from the grid, called from OnListChanged after 
        /// </summary>
        /// <param name="index">Index of row that have to be deleted</param>
        private void DeleteRow(int index)
        {
            // Called for ItemDeleted; a row is removed only while the grid has more rows than the
            // list.
            if (m_listManager != null && m_colRows != null)
            {
                // The row at the reported index is removed; otherwise only the scroll range and
                // layout are refreshed.
                if (m_colRows.Count > m_listManager.Count)
                {
                    m_colRows.Reset();
                    m_colRows.RemoveAt(index);
                }
                else OnRowsChanged(index, ChangeType.Other);
            }
        }
        /// <summary>
        /// Maps each list notification to a grid update.
        /// </summary>
        internal void OnListChanged(object sender, ListChangedEventArgs args)
        {
            switch (args.ListChangedType)
            {
                // A reset reloads every row inside an init block, so the grid relayouts once.
                case ListChangedType.Reset:
                    try
                    {
                        BeginInit();
                        ReloadDataSource();
                    }
                    finally
                    {
                        EndInit();
                    }
                    break;

                // The new list index is passed along.
                case ListChangedType.ItemAdded:
                    AddRow(args.NewIndex);
                    break;

                // For deletions, NewIndex is the index of the removed item.
                case ListChangedType.ItemDeleted:
                    DeleteRow(args.NewIndex);
                    break;

                // A move swaps the rows at the two indexes.
                case ListChangedType.ItemMoved:
                    Row temp = m_colRows[args.NewIndex];
                    m_colRows[args.NewIndex] = m_colRows[args.OldIndex];
                    m_colRows[args.OldIndex] = temp;
                    break;

                // A changed item marks its displayed cells and resizes for the new content.
                case ListChangedType.ItemChanged:
                    SetChangeLocalRow(args.NewIndex, true);
                    break;

                // Schema changes rebind the same source, which rebuilds the mapping and, with
                // AutoColumns, the columns.
                case ListChangedType.PropertyDescriptorAdded:
                case ListChangedType.PropertyDescriptorDeleted:
                case ListChangedType.PropertyDescriptorChanged:
                    this.BindTo(m_dataSource);
                    break;
            }
        }

        #region BeginInit
        /// <summary>
        /// Nesting depth of BeginInit calls; while above 0, layout, painting, row-change handling
        /// and scroll updates are suspended.
        /// </summary>
        private int m_iIsInit;

        /// <summary>
        /// Suspends the layout and scroll bar updates until the matching EndInit is called.
        /// </summary>
        public void BeginInit()
        {
            // Calls nest; each must be matched by one EndInit.
            m_iIsInit++;
        }
        #endregion

        #region EndInit
        /// <summary>
        /// Ends the initialization started by BeginInit and updates the layout.
        /// </summary>
        public void EndInit()
        {
            // Extra EndInit calls cannot drive the counter below 0.
            if (m_iIsInit > 0)
            {
                m_iIsInit--;
            }
            // Only the outermost EndInit does the deferred work.
            if (m_iIsInit <= 0)
            {
                m_iIsInit = 0;
                // Active indexes left beyond the collections during initialization are cleared.
                if (m_activeColumnIndex >= m_colColumns.Count)
                {
                    m_activeColumnIndex = -1;
                }
                if (m_activeRowIndex >= m_colRows.Count)
                {
                    m_activeRowIndex = -1;
                }
                // One full relayout replaces all the updates skipped during initialization.
                this.UpdateLayout();
                this.m_bHScrollBarNeedsUpdating = m_bVScrollBarNeedsUpdating = true;
                // Auto sizing reruns because columns or rows may have changed; it opens its own
                // init block, but the resize guard keeps it from re-entering.
                UpdateAutoColumns();
                AutoResizeColumns();
                UpdateAutoRows(AutoSizeRowMode.None, AutoSizeRowMode.None);
                AutoResizeRows();
            }
        }
        #endregion

        #region IsInit
        /// <summary>
        /// Gets whether the grid is inside a BeginInit/EndInit block
        /// </summary>
        private bool IsInit
        {
            get
            {
                // True while at least one BeginInit is open.
                return m_iIsInit > 0;
            }
        }
        #endregion

        /// <summary>
        /// A source assigned before the grid had a BindingContext is bound now that one exists.
        /// </summary>
        protected override void OnBindingContextChanged(EventArgs e)
        {
            if (m_dataSource != null)
            {
                BindTo(m_dataSource);
            }
            base.OnBindingContextChanged (e);
        }

        /// <summary>
        /// The connector is told whether the grid is sited, which the designer does.
        /// </summary>
        protected override void OnParentChanged(EventArgs e)
        {
            base.OnParentChanged (e);
            if (m_dbConnector != null)
            {
                m_dbConnector.IsDesignTime = (this.Site != null);
            }
        }
        /// <summary>
        /// Follows position changes made through the CurrencyManager, for example by other controls
        /// bound to the same list.
        /// </summary>
        private void OnListCurrentChanged(object sender, EventArgs e)
        {
            if (this.m_activeRowIndex != this.m_listManager.Position)
            {
                // A negative position, an empty list, drops the edit state without committing
                // before the active row becomes that position.
                if (this.m_listManager.Position < 0)
                {
                    this.m_bIsInEditMode = false;
                    this.m_nEditedColumn = this.m_nEditedRow = -1;
                }
                this.ActivateCell(this.m_listManager.Position, this.m_activeColumnIndex);
            }
        }
        #endregion

        #region AutoSize
        /// <summary>
        /// Calculates width for all visible columns.
        /// If any column has the <see cref="Column.AutoSizeColumnMode"/> property set to <see cref="Renvaren.Controls.SmartGrid.AutoSizeColumnsMode.None"/>, new width value is not calculated.
        /// The calculation is executed in the following way: for each layer of the SmartGrid calculates the sum of the widths of the
        /// corresponding cells and takes the maximum from this values. 
        /// 
        /// Every column has its own calculated size.
        /// </summary>
        public void AutoResizeColumns()
        {
            // Runs only when some column or the grid uses auto sizing.
            if (this.m_autoSizeColumnSet)
            {
                AutoResizeColumns(this.AutoSizeColumnsMode);
            }
        }

        /// <summary>
        /// Calculates width for all visible columns.
        /// If any column has the <see cref="Column.AutoSizeColumnMode"/> property set to <see cref="Renvaren.Controls.SmartGrid.AutoSizeColumnsMode.None"/>, new width value is not calculated.
        /// The calculation is executed in the following way: for each layer of the SmartGrid calculates the sum of the widths of the
        /// corresponding cells and takes the maximum from this values. 
        /// 
        /// Only one width among all columns is calculated.
        /// </summary>
        /// <param name="autoSizeColumnsMode">Determines what cells are observed while calculating cell widths.</param>
        public void AutoResizeColumns(AutoSizeColumnsMode autoSizeColumnsMode)
        {
            // -1 means no single column overrides its own mode.
            AutoResizeColumnsInternal(autoSizeColumnsMode, -1, AutoSizeColumnMode.NotSet);
        }

        /// <summary>
        /// Calculates width for one column at index. All other columns keep their column width size.
        /// This value is calculated independently of <see cref="Column.AutoSizeColumnMode"/> property.
        /// The calculation is executed in the following way: for each layer of the SmartGrid calculates the sum of the widths of the
        /// corresponding cells and takes the maximum from this values.
        /// </summary>
        /// <param name="autoSizeColumnMode">Determines what cells are observed while calculating cell widths.</param>
        public void AutoResizeColumn(int columnIndex, AutoSizeColumnMode autoSizeColumnMode)
        {
            // Only the given column uses autoSizeColumnMode; the others keep theirs, falling back
            // to the grid mode.
            AutoResizeColumnsInternal(this.AutoSizeColumnsMode, columnIndex, autoSizeColumnMode);
        }

        /// <summary>
        /// Sizes columns in two passes: every non-Fill column first, from its content, then the
        /// Fill columns, which share the width the first pass left over in proportion to their fill
        /// weights.
        /// </summary>
        private void AutoResizeColumnsInternal(AutoSizeColumnsMode autoSizeColumnsMode, int columnIndex, AutoSizeColumnMode autoSizeColumnMode)
        {
            // Setting widths raises column resizes that call back into auto sizing; the guard
            // stops that re-entry.
            if (m_bIsAutoResizing)
            {
                return;
            }
            
            // The guard is cleared after the finally block.
            m_bIsAutoResizing = true;
            try
            {
                // The init block suspends relayout while widths change; EndInit relayouts once.
                BeginInit();
                using (Graphics gr = this.CreateGraphics())
                {
                    float allFillWeight = 0F;
                    // Width available to scrollable columns: client width minus the fixed band and
                    // a visible vertical bar.
                    int nVisibleWidth = CalculateClientRect().Width - GetDockedColumnsWidth() - (ScrollVVisible ? ScrollWidth - this.ScrollbarBorder : 0);
                    int ncol = Columns.Count;

                    AutoSizeColumnMode actual;
                    for (int i = 0; i < ncol; i++)
                    {
                        // A column's mode comes from the override for the target index, then from
                        // the column, and NotSet falls back to the grid mode.
                        actual = columnIndex == i ? autoSizeColumnMode : Columns[i].AutoSizeColumnMode;
                        actual = actual == AutoSizeColumnMode.NotSet ? (AutoSizeColumnMode)autoSizeColumnsMode : actual;
                        // Non-Fill columns size from their content and use up the available width.
                        if ((actual == AutoSizeColumnMode.Fill) == false)
                        {
                            AutoResizeColumnInternal(i, gr, actual, ref nVisibleWidth, ref allFillWeight);
                        }
                        else
                        {
                            // Fill columns only add their weight in the first pass.
                            allFillWeight += Columns[i].FillWeight;
                        }
                    }
                    AutoSizeColumnMode _actual;
                    // Second pass: the Fill columns share what is left.
                    for (int i = 0; i < ncol; i++)
                    {
                        _actual = columnIndex == i ? autoSizeColumnMode : Columns[i].AutoSizeColumnMode;
                        _actual = _actual == AutoSizeColumnMode.NotSet ? (AutoSizeColumnMode)autoSizeColumnsMode : _actual;
                        if (_actual == AutoSizeColumnMode.Fill)
                        {
                            AutoResizeColumnInternal(i, gr, _actual, ref nVisibleWidth, ref allFillWeight);
                        }
                    }

                }
            }
            finally
            {
                EndInit();
            }
            // Runs only if no exception escaped; otherwise the flag stays set.
            m_bIsAutoResizing = false;
        }

        /// <summary>
        /// The remaining width and total fill weight are passed by reference so each column's
        /// sizing can use and update them.
        /// </summary>
        private void AutoResizeColumnInternal(int columnIndex, Graphics gr, AutoSizeColumnMode autoSizeColumnMode, ref int width, ref float allFillWeight)
        {
            Column col = Columns[columnIndex];
            if (col != null)
            {
                // The column computes its preferred width for the mode; assigning it raises the
                // column resize path.
                int preferedWidth = col.GetPreferredWidth(gr, autoSizeColumnMode, ref width, ref allFillWeight);
                col.Width = preferedWidth;
            }
        }

        /// <summary>
        /// Recomputes whether any auto column sizing is active: the grid mode, or any non-docked
        /// column whose mode resolves to something other than None.
        /// </summary>
        internal void UpdateAutoColumns()
        {
            this.m_autoSizeColumnSet = this.AutoSizeColumnsMode != AutoSizeColumnsMode.None;

            // A grid mode other than None settles it without checking the columns.
            if (m_autoSizeColumnSet) return;

            int dockedCols = this.DockedColumns;
            // Docked columns are not considered.
            for (int i = Columns.Count, j = dockedCols; j < i; j++)
            {
                AutoSizeColumnMode actual = Columns[j].AutoSizeColumnMode;
                actual = actual == AutoSizeColumnMode.NotSet ? (AutoSizeColumnMode)this.AutoSizeColumnsMode : actual;
                this.m_autoSizeColumnSet |= actual != AutoSizeColumnMode.None;
            }
        }

        /// <summary>
        /// Calculates height for all visible rows depending on the row AutoSizeRowMode.
        /// </summary>
        public void AutoResizeRows()
        {
            // Runs only when the grid mode or at least one row uses AllCells sizing.
            if (this.m_autoSizeRowSet)
            {
                AutoResizeRows(this.AutoSizeRowsMode);
            }
        }

        /// <summary>
        /// Calculates heights for rows set to auto size.
        /// </summary>
        /// <param name="autoSizeRowsMode">Determines what cells are observed while calculating cell heights.</param>
        /// <seealso cref="AutoSizeRowsMode" />
        public void AutoResizeRows(AutoSizeRowsMode autoSizeRowsMode)
        {
            // int.MinValue marks a pass over all rows instead of one row.
            AutoResizeRowsInternal(autoSizeRowsMode, int.MinValue, AutoSizeRowMode.NotSet);
        }

        /// <summary>
        /// Calculates height for one row at index. All other rows keep their height.
        /// This value is calculated independently of <see cref="AutoSizeRowsMode"/> and <see cref="Row.AutoSizeRowMode"/> property.
        /// </summary>
        /// <param name="autoSizeRowMode">Determines what cells are observed while calculating cell heights.</param>
        /// <seealso cref="AutoSizeRowsMode" />
        public void AutoResizeRow(int rowIndex, AutoSizeRowMode autoSizeRowMode)
        {
            // Only the given row is sized, using autoSizeRowMode.
            AutoResizeRowsInternal(this.AutoSizeRowsMode, rowIndex, autoSizeRowMode);
        }

        /// <summary>
        /// Sizes the header row and the data rows that the mode selects; with displayed-only sizing
        /// it stops once the accumulated heights exceed the client height.
        /// </summary>
        private void AutoResizeRowsInternal(AutoSizeRowsMode autoSizeRowsMode, int rowIndex, AutoSizeRowMode autoSizeRowMode)
        {
            // Same re-entry guard as column sizing; the two share the flag.
            if (m_bIsAutoResizing)
            {
                return;
            }
            m_bIsAutoResizing = true;

            bool bPropertyChanged = false;
            try
            {
                using (Graphics gr = this.CreateGraphics())
                {
                    // Header row.
                    bool headerRow = (autoSizeRowsMode & AutoSizeRowsMode.HeaderRow) == AutoSizeRowsMode.HeaderRow;
                    // All rows.
                    bool allRows = (autoSizeRowsMode & AutoSizeRowsMode.AllCellsExceptHeaderRow) == AutoSizeRowsMode.AllCellsExceptHeaderRow;
                    // Displayed rows only.
                    bool displayedRows = (autoSizeRowsMode & AutoSizeRowsMode.DisplayedCellsExceptHeaderRow) == AutoSizeRowsMode.DisplayedCellsExceptHeaderRow;
                    // A real row index means one-row sizing; otherwise the per-row mode argument
                    // is ignored.
                    bool useRowSizeMode = rowIndex != int.MinValue;
                    if (!useRowSizeMode)
                    {
                        autoSizeRowMode = AutoSizeRowMode.NotSet;
                    }
                    // A top row of -1 becomes 0.
                    int topmostRowIndex = TopmostRowIndexInternal < 0 ? 0 : TopmostRowIndexInternal;
                    int dockedRows = this.DockedRows;
                    // -1 addresses the header row, so an all-rows pass starts at the header.
                    int startRow = useRowSizeMode ? rowIndex : -1;
                    // One row for single-row sizing or header-only modes; otherwise the header
                    // plus every row.
                    int endRow = useRowSizeMode || (headerRow && !allRows && !displayedRows) ? startRow + 1 : this.Rows.Count;
                    int totalHeight = 0;
                    int clientHeight = CalculateClientRect().Height;
                    int rowHeight;

                    while (startRow < endRow)
                    {
                        bPropertyChanged |= AutoResizeRowInternal(startRow, gr, autoSizeRowMode, headerRow, allRows, displayedRows, !useRowSizeMode, out rowHeight);
                        // Displayed-only sizing stops once the sized rows fill the client height.
                        if (displayedRows)
                        {
                            totalHeight += rowHeight;
                            if (totalHeight > clientHeight)
                            {
                                break;
                            }
                        }
                        startRow++;
                        // After the docked rows, displayed-only sizing jumps to the top row: with
                        // two docked rows and top row 10 it sizes -1, 0, 1, then 10, 11 and so on.
                        if (displayedRows && startRow == dockedRows && topmostRowIndex > -1)
                        {
                            startRow = topmostRowIndex;
                        }
                    }
                }
            }
            finally
            {
                // Any height change refreshes the vertical range and the layout through
                // OnRowsChanged.
                if (bPropertyChanged)
                {
                    OnRowsChanged(-1, ChangeType.Other);
                }
                // Row heights must be recalculated again before the next pass.
                m_autoRowsRecalculationNeeded = true;
            }

            m_bIsAutoResizing = false;
        }

        /// <summary>
        /// Computes one row's preferred height and applies it; returns whether the height changed.
        /// </summary>
        private bool AutoResizeRowInternal(int rowIndex, Graphics gr, AutoSizeRowMode autoSizeRowMode, bool headerRow, bool allRows, bool displayedRows, bool useRowSizeMode, out int newHeight)
        {
            bool bPropertyChanged = false;

            Row row = this.Rows[rowIndex];
            if (row != null)
            {
                AutoSizeRowMode actual = AutoSizeRowMode.AllCells;
                // In an all-rows pass the row's own mode is used, and NotSet is resolved below to
                // NotSet or CellsExceptHeader.
                if (useRowSizeMode)
                {
                    autoSizeRowMode = row.AutoSizeRowMode;
                    actual = AutoSizeRowMode.NotSet;
                }

                // An unresolved mode depends on the flags: the header row follows the header flag,
                // data rows follow the all-rows or displayed-rows flags, otherwise the header cell
                // is excluded.
                if (autoSizeRowMode == AutoSizeRowMode.NotSet)
                {
                    // A negative index is the header row.
                    if (rowIndex < 0)
                    {
                        autoSizeRowMode = headerRow ? actual : AutoSizeRowMode.CellsExceptHeader;
                    }
                    else
                    {
                        autoSizeRowMode = (allRows || displayedRows) ? actual : AutoSizeRowMode.CellsExceptHeader;
                    }
                }
                // The odd-index flag is passed with the columns, the default row height and the
                // layout direction: row 3 is odd.
                newHeight = row.GetPreferredHeight(gr, autoSizeRowMode, this.Columns, this.RowHeight, ((rowIndex & 1) == 1), this.RightToLeft);

                // The change is recorded before the height is assigned.
                bPropertyChanged = row.Height != newHeight;
                row.Height = newHeight;
            }
            else
            {
                newHeight = 0;
            }
            return bPropertyChanged;
        }

        /// <summary>
        /// Has every row, and the header row, recalculate its height, but only while auto row
        /// sizing is active and a recalculation is pending.
        /// </summary>
        internal void RecalculateAutoRows()
        {
            if (this.m_autoSizeRowSet && this.m_autoRowsRecalculationNeeded)
            {
                if (this.Rows.HeaderRow != null)
                {
                    this.Rows.HeaderRow.OnRecalculateHeight();
                }
                foreach (Row row in this.Rows)
                {
                    if (row != null)
                    {
                        row.OnRecalculateHeight();
                    }
                }
            }
            // The flag is cleared even when nothing ran.
            this.m_autoRowsRecalculationNeeded = false;
        }

        /// <summary>
        /// Keeps m_autoSizeRowSet current as the grid or a row changes its sizing mode, using a
        /// counter of rows in AllCells mode.
        /// </summary>
        internal void UpdateAutoRows(AutoSizeRowMode oldMode, AutoSizeRowMode newMode)
        {
            // Two NotSet values reset the counter.
            if (oldMode == AutoSizeRowMode.NotSet && newMode == AutoSizeRowMode.NotSet)
            {
                m_autoSizeRowCount = 0;
            }

            // A grid mode other than None activates row sizing by itself, and the counter is left
            // as it is.
            this.m_autoSizeRowSet = this.AutoSizeRowsMode != AutoSizeRowsMode.None;

            // In that case no per-row bookkeeping is needed.
            if (m_autoSizeRowSet) return;


            // A row switching into AllCells raises the counter and one switching out lowers it:
            // None to AllCells turns 0 into 1 and activates row sizing.
            if (oldMode != AutoSizeRowMode.AllCells && newMode == AutoSizeRowMode.AllCells)
                m_autoSizeRowCount++;
            if (oldMode == AutoSizeRowMode.AllCells && newMode != AutoSizeRowMode.AllCells && m_autoSizeRowCount > 0)
                m_autoSizeRowCount--;

            // Row sizing stays active while any row is counted.
            this.m_autoSizeRowSet = m_autoSizeRowCount != 0;
        }
        #endregion

        #region Event Handlers
        #region ScrollHandler
        /// <summary>
        /// Horizontal maximum from the previous ScrollHUpdate, used to pull the value back when the
        /// range shrinks.
        /// </summary>
        int m_lastHMaximum = 0;
        /// <summary>
        /// Called when some scrollbar is scrolled, repaints the grid and fires event Scroll
        /// </summary>
        /// <seealso cref="Renvaren.Controls.SmartGrid.SmartGrid.Scroll" />
        /// <seealso cref="Renvaren.Controls.SmartGrid.SmartGrid.UpdateLayout" />
        private void ScrollHandler(object sender, EventArgs e)
        {
            // Callers pass the bar wrapper, which is null before the bar exists.
            if (sender == null)
            {
                return;
            }

            ScrollEventArgs args = new ScrollEventArgs();
            // The current mode tells handlers whether the bar or touch input caused the scroll.
            args.Mode = m_scrollMode;

            // Records the scroll delta for the bar that changed.
            if (sender == this.m_vScrollBar)
            {
                OnScrollVertical(args);
            }
            else if (sender == this.m_hScrollBar)
            {
                OnScrollHorizontal(args);
            }
            // Outside painting the grid repaints at once so the scroll is seen immediately; during
            // painting it only invalidates to avoid a nested paint.
            if (!m_bIsPainted)
                 base.Refresh();
            else  Invalidate();
            OnScroll(args);
        }
        #endregion

        #region ScrollResize
        /// <summary>
        /// Stores size of changed scrollbar
        /// </summary>
        private void ScrollResize(object sender, EventArgs e)
        {
            // The bar's new size becomes the stored thickness, which repositions the bar.
            if (sender == m_vScrollBar)
                ScrollWidth = m_vScrollBar.Width;
            else if (sender == m_hScrollBar)
                ScrollHeight = m_hScrollBar.Height;
        }
        #endregion

        #region ScrollVisible
        /// <summary>
        /// Called when Visibility of some scrollbar changes, shows/hides scrollbar
        /// </summary>
        private void ScrollVisible(object sender, ScrollVisibleEventArgs e)
        {
            // Keeps the cached visibility in step with the wrapper and raises
            // ScrollVisibleChanged.
            ScrollEventArgs args = new ScrollEventArgs();
            if (sender == m_vScrollBar)
            {
                args.Type = ScrollType.Vertical;
                m_vScrollVisible = e.Visible;
            }
            else if (sender == m_hScrollBar)
            {
                args.Type = ScrollType.Horizontal;
                m_hScrollVisible = e.Visible;
            }
            // The available width changed, so auto-sized columns are recomputed.
            AutoResizeColumns();
            OnScrollVisibleChanged(args);
        }
        #endregion

        /// <summary>
        /// Any change to a default style needs a full relayout.
        /// </summary>
        private void OnStyleChanged(object sender, EventArgs e)
        {
            UpdateLayout();
        }

        // s_scrollLastH stores the last known position of the horizontal scrollbar,
        // m_scrollDifH stores the amount of scrolling to horizontal direction to do
        int s_scrollLastH;

        /// <summary>
        /// Horizontal arrow step of 16 pixels, shared by all grids.
        /// </summary>
        static private int s_nScrollHSmallChange = 16;
        #endregion

        #region Mouse Stuff
        /// <summary>
        /// this class is used to coordinate the resizing of columns and rows by dragging
        /// </summary>
        internal class clsDragDrop
        {
            /// <summary>
            /// Press position and the offset from it; dx and dy are press minus current, so
            /// dragging right from 100 to 120 gives -20.
            /// </summary>
            public int xs, ys, dx, dy;
            public clsDragDrop(int x, int y)
            {
                xs = x; ys = y;
            }
            /// <summary>
            /// Called on every move and on release.
            /// </summary>
            public void Update(int x, int y)
            {
                dx = xs - x; dy = ys - y;
            }
        }

        /// <summary>
        /// Non-null while a divider resize is in progress; DoOnClick ignores clicks and OnPaint
        /// draws the guide while it exists.
        /// </summary>
        internal clsDragDrop m_dragDrop;

        /// <summary>
        /// this class is used to coordinate the dragging and dropping of the columns
        /// </summary>
        internal class clsDragDropColumn
        {
            /// <summary>
            /// Press height, used for hit tests so the drag stays on the header row; start and end
            /// are column indexes.
            /// </summary>
            public int ys;
            public int columnIndexStart;
            public int columnIndexEnd;
            /// <summary>
            /// Start and end begin at the pressed column.
            /// </summary>
            public clsDragDropColumn(int ci, int y)
            {
                columnIndexStart = columnIndexEnd = ci;
                ys = y;
            }
            /// <summary>
            /// The end is a drop position from 0 to Count; OnMouseUp converts it to an insert
            /// index.
            /// </summary>
            public void Update(int ci)
            {
                columnIndexEnd = ci;
            }
        }

        /// <summary>
        /// Non-null while a column drag is in progress.
        /// </summary>
        internal clsDragDropColumn m_dragDropColumn;
        #endregion

        #region TooltipArea
        /// <summary>
        /// A rectangle registered while drawing together with its tooltip text; ResetCache moves or
        /// drops it when the grid scrolls.
        /// </summary>
        internal class TooltipArea
        {
            public Rectangle Bounds;

            public string Text;

            /// <summary>
            /// True for areas whose tooltip shows on mouse press.
            /// </summary>
            public bool DefaultWeight;

            public TooltipArea(Rectangle bounds, string text, bool defaultWeight)
            {
                this.Text = text;
                this.Bounds = bounds;
                this.DefaultWeight = defaultWeight;
            }
        }
        #endregion

        #region BitmapParams (conversion stuff)
        /// <summary>
        /// Created only for the duration of LoadXml and used to apply properties and find image
        /// lists.
        /// </summary>
        private Conversion m_conversion = null;
        /// <summary>
        /// Callback to the designer; the loader calls it with codes and objects whose meaning is
        /// defined by the caller.
        /// </summary>
        public delegate object DesignTimeCallback(object o, object o2);
        /// <summary>
        /// Set only during LoadXml(string, DesignTimeCallback).
        /// </summary>
        private DesignTimeCallback _designTimeCallback = null;
        #endregion

        #region XML
        /// <summary>
        /// Writing is done by SGXmlSerializer.
        /// </summary>
        public void SaveXml(string fileName)
        {
            SGXmlSerializer.SaveXml(fileName, this);
        }

        public void SaveXml(XmlWriter writer)
        {
            SGXmlSerializer.SaveXml(writer, this);
        }

        /// <summary>
        /// Writes a Property element for each browsable, visible property whose value differs from
        /// its declared default.
        /// </summary>
        private void SaveProperties(XmlWriter writer, object data)
        {
            object o = data;
            // Only browsable properties with visible serialization are considered.
            PropertyDescriptorCollection props = TypeDescriptor.GetProperties(o, new Attribute[] { BrowsableAttribute.Yes, DesignerSerializationVisibilityAttribute.Visible });
            foreach (PropertyDescriptor pd in props)
            {
                Object value = pd.GetValue(data);
                // Values are written as strings through the conversion helper.
                if (!IsDefaultValue(pd, value))
                {
                    writer.WriteStartElement("Property");
                    writer.WriteAttributeString("Name", pd.Name);
                    writer.WriteAttributeString("Value", m_conversion.Serialize(value));
                    writer.WriteEndElement();
                }
            }
        }

        /// <summary>
        /// A property counts as default only if it declares a DefaultValueAttribute and the value
        /// equals it.
        /// </summary>
        private static bool IsDefaultValue(PropertyDescriptor pd, object value)
        {
            DefaultValueAttribute attr = (DefaultValueAttribute)pd.Attributes[typeof(DefaultValueAttribute)];
            // Without the attribute every value is written.
            if (attr == null)
                return false;

            // Equals compares the declared default with the current value.
            if (attr.Value != null)
                return attr.Value.Equals(value);

            // A null default matches only a null value.
            return value == attr.Value;
        }

        /// <summary>
        /// Loads grid from xml file located at location
        /// </summary>
        /// <param name="location">Path of the xml form</param>
        public void LoadXml(string location)
        {
            // The reader is closed in every case.
            XmlTextReader reader = null;
            try
            {
                reader = new XmlTextReader(location);
                // With no resolver, external references in the file are not fetched.
                reader.XmlResolver = null;
                // Whitespace nodes are skipped so element names can be matched directly.
                reader.WhitespaceHandling = WhitespaceHandling.None;
                this.LoadXml(reader);
            }
            finally
            {
                if (reader != null)
                {
                    reader.Close();
                }
                reader = null;
            }
        }

        /// <summary>
        /// Same as LoadXml(string) with a designer callback kept for the duration of the load.
        /// </summary>
        public void LoadXml(string location, DesignTimeCallback dtc)
        {
            XmlTextReader reader = null;
            // The callback is stored for ReadSmartGrid, ReadStyle and ReadColumn and cleared in
            // the finally block.
            this._designTimeCallback = dtc;
            try
            {
                reader = new XmlTextReader(location);
                reader.XmlResolver = null;
                reader.WhitespaceHandling = WhitespaceHandling.None;
                this.LoadXml(reader);
            }
            finally
            {
                if (reader != null)
                {
                    reader.Close();
                }
                reader = null;
                // The callback is cleared even if loading fails.
                _designTimeCallback = null;
            }
        }

        /// <summary>
        /// Loads grid from XmlReader object
        /// </summary>
        /// <param name="reader">XmlReader object</param>
        public void LoadXml(XmlReader reader)
        {
            // The whole load runs in one init block, so the grid relayouts once at the end.
            try
            {
                BeginInit();
                // The conversion helper is created per load with the current site and released at
                // the end.
                this.m_conversion = new Conversion(this.Site);
                // The callback is also stored on the static Conversion, for every grid.
                Conversion.DesignTimeCallback = this._designTimeCallback;
                // Top-level elements are dispatched by name; any others are skipped.
                while (reader.Read())
                {
                    string name = reader.Name;
                    switch (name)
                    {
                        case "ImageList":
                            this.ReadImageList(reader);
                            break;

                        case "SmartGrid":
                            this.ReadSmartGrid(reader);
                            break;
                    }
                }
                // Released only after a complete read; an exception leaves it set.
                this.m_conversion = null;
            }
            finally
            {
                EndInit();
            }
        }

        /// <summary>
        /// Refills an image list found by name with base64 images from Data elements; any error
        /// ends the read quietly.
        /// </summary>
        private void ReadImageList(XmlReader reader)
        {
            try
            {
                string name = reader["Name"];
                string size = reader["ImageSize"];
                // The conversion helper finds the image list; unknown names are skipped.
                ImageList il = this.m_conversion.GetImageList(name);
                if (il == null) return;
                Size sz;
                // An unparsable ImageSize falls back to 16 by 16 pixels.
                try
                {
                    sz = Conversion.SizeFromString(size);
                    il.ImageSize = sz;
                }
                catch
                {
                    il.ImageSize = new Size(16, 16);
                }
                // The existing images are cleared through the Images property as an IList.
                if (il.Images.Count > 0)
                {
                    PropertyDescriptor pd = TypeDescriptor.GetProperties(il)["Images"];
                    if (pd != null)
                    {
                        IList il2 = (IList)pd.GetValue(il);
                        il2.Clear();
                    }
                }

                // An empty element has no images.
                if (reader.IsEmptyElement) return;
                // Base64 content is decoded in chunks of up to 1000 bytes.
                byte[] buffer = new byte[1000];
                while (reader.Read())
                {
                    if (reader.Name == "Data")
                    {
                        try
                        {
                            MemoryStream ms;
                            int cnt;
                            // XmlTextReader can decode base64 directly; other readers read the
                            // whole string and decode it at once.
                            if (reader is XmlTextReader)
                            {
                                ms = new MemoryStream();
                                while ((cnt = ((XmlTextReader)reader).ReadBase64(buffer, 0, 1000)) > 0)
                                {
                                    ms.Write(buffer, 0, cnt);
                                }
                                ms.Position = 0;
                            }
                            else
                            {
                                Byte[] b = Convert.FromBase64String(reader.ReadString());
                                ms = new MemoryStream(b);
                            }

                            // The bitmap is created from the decoded bytes; images that fail to
                            // decode are skipped.
                            Bitmap bmp = new Bitmap(ms);
                            il.Images.Add(bmp);
                        }
                        catch
                        {
                        }
                        // Moves past the Data element.
                        reader.ReadEndElement();
                    }
                    // The end of the ImageList element ends the read.
                    if ((reader.NodeType == XmlNodeType.EndElement) && (reader.Name == "ImageList"))
                    {
                        return;
                    }
                }
            }
            catch
            {
            }
        }

        /// <summary>
        /// Replaces the grid's styles, columns and properties from a SmartGrid element, converting
        /// sizes from the DPI stored in the file to the current one.
        /// </summary>
        private void ReadSmartGrid(XmlReader reader)
        {
            // The callback is told before styles and before columns are cleared, with codes 2 and
            // 1.
            if (this._designTimeCallback != null) 
                this._designTimeCallback(2, this);
            this.Styles.Clear();
            if (this._designTimeCallback != null) 
                this._designTimeCallback(1, this);
            // Styles and columns are cleared even when the element is empty.
            this.Columns.Clear();
            // An empty element leaves the grid with no styles or columns.
            if (reader.IsEmptyElement) return;
            // The current DPI comes from the screen, or from the designer when a callback is
            // present.
            Graphics gr = this.CreateGraphics();
            float dpix = gr.DpiX;
            float dpiy = gr.DpiY;
            if (this._designTimeCallback != null)
            {
                Size sz = (Size)_designTimeCallback(null, "DPI");
                dpix = sz.Width; dpiy = sz.Height;
            }
            // The file's DPI defaults to the current DPI when the element has no dpix or dpiy
            // attributes.
            int oldX = (int)dpix;
            int oldY = (int)dpiy;
            if (gr != null) gr.Dispose();
            gr = null;

            // The grid is first scaled down to 96 DPI so the stored values apply to a 96 DPI
            // layout: at 144 DPI the factor is 0.667.
            SizeF scale = new SizeF(96f / dpix, 96f / dpiy);
            // Static defaults are rescaled to the 96 DPI baseline as well.
            ScaleDefaults(96f, 96f);
            Scale(scale);
            // dpix and dpiy attributes override the assumed file DPI; unparsable values are
            // skipped.
            if (reader.HasAttributes)
            {
                while (reader.MoveToNextAttribute())
                {
                    try
                    {
                        if (reader.Name.ToLower() == "dpix")
                            oldX = Convert.ToInt32(reader.Value);
                        if (reader.Name.ToLower() == "dpiy")
                            oldY = Convert.ToInt32(reader.Value);
                    }
                    catch
                    {
                        continue;
                    }
                }
                reader.MoveToElement();
            }

            // Child elements are read until the closing SmartGrid element; errors in one element
            // are ignored and reading goes on.
            while (reader.Read())
            {
                try
                {
                    switch (reader.Name)
                    {
                        case "Style":
                            Style style = this.ReadStyle(reader);
                            if (style != null)
                            {
                                this.Styles.Add(style);
                            }
                            break;

                        // The end element: the grid is scaled by the current DPI over the file's
                        // DPI, e.g. 144 / 96 = 1.5, defaults are restored to the current DPI, the
                        // bars are repositioned and the grid relayouts.
                        case "SmartGrid":
                            {
                                SizeF oldScale = new SizeF(dpix / oldX, dpiy / oldY);
                                this.ScaleDefaults(dpix, dpiy);
                                this.Scale(oldScale);
                                if (this.ScrollHVisible)
                                    this.ScrollHSetBounds();
                                if (this.ScrollVVisible)
                                    this.ScrollVSetBounds();
                                this.UpdateLayout();
                                return;
                            }
                        case "Column":
                            Column col = this.ReadColumn(reader);
                            if (col != null)
                            {
                                this.Columns.Add(col);
                            }
                            break;

                        // Grid-level properties are applied by name through the conversion helper.
                        case "Property":
                            this.m_conversion.SetProperty(this, reader["Name"], reader["Value"]);
                            break;
                    }
                }
                catch
                {
                }
            }
        }

        /// <summary>
        /// Reads a Style element's properties until its end; an empty element gives null.
        /// </summary>
        private Style ReadStyle(XmlReader reader)
        {
            if (reader.IsEmptyElement)
            {
                return null;
            }
            string name = reader["Name"];
            Style st = new Style();
            // The callback sees the new style before and after its properties are read.
            if (this._designTimeCallback != null) 
                this._designTimeCallback(st, null);
            st.Name = name;
            while (reader.Read())
            {
                string propname, tmp;
                try
                {
                    switch (reader.Name)
                    {
                        // The end of the Style element returns the finished style.
                        case "Style":
                            if (this._designTimeCallback != null) 
                                this._designTimeCallback(0, st);
                            return st;

                        case "Property":
                            tmp = reader["Value"];
                            propname = reader["Name"];
                            m_conversion.SetProperty(st, propname, tmp);
                            break;
                    }
                }
                catch
                {
                }
            }
            return st;
        }
        /// <summary>
        /// Reads a Column element's properties until its end; an empty element gives a default
        /// column.
        /// </summary>
        private Column ReadColumn(XmlReader reader)
        {
            // Unlike ReadStyle, an empty element still adds a column.
            if (reader.IsEmptyElement)
            {
                return new Column();
            }
            Column col = new Column();
            while (reader.Read())
            {
                string propname, tmp;
                try
                {
                    switch (reader.Name)
                    {
                        // The end of the Column element returns the finished column.
                        case "Column":
                            if (this._designTimeCallback != null)
                                this._designTimeCallback(0, col);
                            return col;

                        case "Property":
                            tmp = reader["Value"];
                            propname = reader["Name"];
                            this.m_conversion.SetProperty(col, propname, tmp);
                            break;
                    }
                }
                catch
                {
                }
            }
            return col;
        }
        #endregion

        #region Image Scale
        /// <summary>
        /// Returns a new bitmap drawn from the image at the scaled size; sizes are truncated, so a
        /// 13 px image at 1.25 becomes 16 px.
        /// </summary>
        private Image ScaleImage(Image imgPhoto, float factorx, float factory)
        {
            int newWidth = (int)(imgPhoto.Width * factorx);
            int newHeight = (int)(imgPhoto.Height * factory);

            // The new bitmap uses 24 bits per pixel.
            Bitmap bmPhoto = new Bitmap(newWidth, newHeight, PixelFormat.Format24bppRgb);

            Graphics grPhoto = Graphics.FromImage(bmPhoto);

            int sourceWidth = imgPhoto.Width;
            int sourceHeight = imgPhoto.Height;

            int sourceX = 0;
            int sourceY = 0;

            int destX = 0;
            int destY = 0;

            // The whole source is drawn into the whole target, stretching it.
            grPhoto.DrawImage(imgPhoto, new Rectangle(destX, destY, newWidth, newHeight), new Rectangle(sourceX, sourceY, sourceWidth, sourceHeight), GraphicsUnit.Pixel);

            grPhoto.Dispose();

            return bmPhoto;
        }
        #endregion

        /// <summary>
        /// DPI the static defaults are currently scaled for, shared by all grids.
        /// </summary>
        private static float _DPIx = 96f;
        private static float _DPIy = 96f;

        /// <summary>
        /// Rescales the static size defaults from the DPI they were last scaled for to the given
        /// one.
        /// </summary>
        private void ScaleDefaults(float dpix,  float dpiy)
        {
            // Equal DPI values leave the defaults untouched.
            if  (dpix==_DPIx&&dpiy==_DPIy)
            {
                return;
            }
            // Going from 96 to 120 DPI gives 1.25: the column width 75 becomes 93 and the row
            // height 16 becomes 20.
            float factorx= dpix/_DPIx;
            float factory=dpiy/_DPIy;
            DefaultRowHeight = (int)((float)DefaultRowHeight * factory);
            DefaultColumnMinimumWidth = (int)((float)DefaultColumnMinimumWidth * factorx);
            DefaultColumnWidth = (int)((float)DefaultColumnWidth * factorx);
            DefaultTooltipWidth = (int)((float)DefaultTooltipWidth * factorx);
            // Records the new baseline so the next call scales relative to it.
            _DPIx = dpix; _DPIy = dpiy;
        }
        /// <summary>
        /// Reloads the checkbox bitmaps for a DPI: the cached images are disposed, the embedded
        /// bitmaps loaded again, scaled when the DPI is not 96, and the static defaults rescaled.
        /// </summary>
        private void ScaleSettings(float dpix, float dpiy)
        {
            // Both caches are emptied because their images belong to the old DPI.
            foreach (Image i in m_htCheckBoxesChecked.Values)
            {
                i.Dispose();
            }
            m_htCheckBoxesChecked.Clear();
            foreach (Image i in m_htCheckBoxesUnchecked.Values)
            {
                i.Dispose();
            }
            m_htCheckBoxesUnchecked.Clear();
            if (imgChecked != null) imgChecked.Dispose();
            imgChecked = null;
            if (imgUnchecked != null) imgUnchecked.Dispose();
            imgUnchecked = null;

            // The bitmaps are embedded resources of this assembly.
            Assembly asm = System.Reflection.Assembly.GetExecutingAssembly();
            imgChecked = new Bitmap(asm.GetManifestResourceStream("Renvaren.Controls.SmartGrid.Bitmaps.cb_check.bmp"));
            imgUnchecked = new Bitmap(asm.GetManifestResourceStream("Renvaren.Controls.SmartGrid.Bitmaps.cb_uncheck.bmp"));

            // At 96 DPI the bitmaps are used as loaded.
            if (dpix != 96 || dpiy != 96)
            {
                imgChecked = ScaleImage(imgChecked, dpix / 96f, dpiy / 96f);
                imgUnchecked = ScaleImage(imgUnchecked, dpix / 96f, dpiy / 96f);
            }
            // Defaults follow the same DPI.
            this.ScaleDefaults(dpix, dpiy);
        }

        /// <summary>
        /// Called by Windows Forms during scaling: stores the factor, scales sizes in each
        /// direction that changed, then reloads the checkbox bitmaps for the actual DPI.
        /// </summary>
        protected override void ScaleControl(SizeF factor, BoundsSpecified specified)
        {
            // Kept for the touch sensitivity calculation in OnMouseMove.
            ScaleFactor = factor;
            float factorX = factor.Width;
            float factorY = factor.Height;
            // Horizontal scaling covers resize sensitivity, the vertical bar width unless a custom
            // bar is used, column widths and the border pen.
            if (factorX != 1)
            {
                ColumnResizeSensitivity = (int)(ColumnResizeSensitivity * factorX);

                // size of the scroll bar wasn't scaled when it is of a custom control
                // instead we set the width to the same as what it was before
                if ( this.m_vScrollBarRenvaren == null )
                    this.ScrollWidth = (int)(this.ScrollWidth * factorX);
               
                // Column widths scale by the same factor.
                this.Columns.Scale(factorX);
                
                this.m_borderPen.Width = this.m_borderPen.Width * factorX;
            }

            if (factorY != 1)
            {
                if (this.m_hScrollBarRenvaren == null)
                    this.ScrollHeight = (int)(ScrollHeight * factorY);

                this.Rows.Scale(factorY);

                // Written to the field directly because the RowHeight setter would reset every
                // row, which Rows.Scale already scaled.
                m_nRowHeight = (int)(RowHeight * factorY);
            }
            // The designer keeps its own bitmaps; at run time the screen DPI decides.
            if (this.Site == null || this.Site.DesignMode == false)
            {
                using (Graphics gr = CreateGraphics())
                {
                    ScaleSettings(gr.DpiX, gr.DpiY);
                }
            }
            base.ScaleControl(factor, specified);
        }

        /// <summary>
        /// BreakJustify always, plus BreakRtl only for right-to-left text while RightToLeftWordWrap
        /// is on.
        /// </summary>
        internal static DrawStringOptions GetRtlWordWrap(bool rtl)
        {
            if (!rtl || !SmartGrid.RightToLeftWordWrap) 
                return DrawStringOptions.BreakJustify;
            return DrawStringOptions.BreakJustify | 
                   DrawStringOptions.BreakRtl;
        }

        /// <summary>
        /// Set when something changes the layout during painting; Validate keeps relayouting while
        /// it is set, up to three passes.
        /// </summary>
        bool m_bLayoutChanged = false;
        /// <summary>
        /// Extra paints owed after a resize during painting.
        /// </summary>
        int m_iRepaintsNeeded = 0;
		/// <summary>
		/// True while OnPaint runs, and briefly during OnResize's Validate call.
		/// </summary>
		private bool m_bIsPainted;
		/// <summary>
		/// Size recorded after the last complete resize.
		/// </summary>
		private int m_nOldHeight;
		private int m_nOldWidth;

        #region RowsLoaded
        /// <summary>
        /// Count of bound list items already turned into rows under delayed loading.
        /// </summary>
        int m_nRowsLoaded;
        #endregion

        #region ManualDataLoading
        /// <summary>
        /// True while delayed loading through RowAdding may still deliver rows; a cancel from the
        /// handler clears it.
        /// </summary>
        bool m_bManualDataLoading;
        #endregion

        #region ToolTips
        /// <summary>
        /// Tooltip state: m_bShowingToolTip makes OnClick ignore the click and OnMouseUp hide the
        /// tooltip.
        /// </summary>
        private bool m_showToolTips = false;
        private bool m_bShowingToolTip = false;
        private ToolTip m_ToolTip;
        private Color m_TooltipForeColor;
        private Color m_TooltipBackColor;
        private ToolTipType m_ToolTipType;
        /// <summary>
        /// Areas registered while drawing, searched by CheckForTooltip on mouse press.
        /// </summary>
        private List<TooltipArea> m_alTooltips = new List<TooltipArea>();

        /// <summary>
        /// Adds the location of the tooltip to a collection of tooltips.
        /// </summary>
        /// <param name="bounds">The bounds of the cell.</param>
        /// <param name="text">The text to be displayed.</param>
        /// <param name="defaultWeight">Specifies whether the tooltip is shown on mouse down.</param>
        internal void AddTooltipArea(Rectangle bounds, string text, bool defaultWeight)
        {
            // Areas are appended in drawing order; ResetCache moves or removes them.
            m_alTooltips.Add(new TooltipArea(bounds, text, defaultWeight));
        }

        /// <summary>
        /// Finds the tooltip whose boundaries contain the specified point.
        /// </summary>
        /// <param name="p">The point to check for.</param>
        /// <returns>Returns the tooltip area containing the specified point, null otherwise.
        /// </returns>
        private TooltipArea CheckForTooltip(Point p)
        {
            // The first registered area containing the point wins.
            foreach (TooltipArea trec in m_alTooltips)
            {
                if (trec.Bounds.Contains(p.X, p.Y))
                {
                    return trec;
                }
            }
            return null;
        }

        /// <summary>
        /// A null text shows nothing.
        /// </summary>
        private void ShowToolTip(Point p, string text)
        {
            if (text != null) // null string is no tooltip
            {
                // The tooltip is created on first use with the current colors and added as a
                // child.
                if (m_ToolTip == null)
                {
                    m_ToolTip = new ToolTip();
                    m_ToolTip.ForeColor = this.TooltipForeColor;
                    m_ToolTip.BackColor = this.TooltipBackColor;
                    this.Controls.Add(m_ToolTip);
                }

                m_ToolTip.Text = text;
                // RightToLeft is passed along so the tooltip can mirror its text.
                m_ToolTip.Show(p, RightToLeft);
                m_bShowingToolTip = true;
            }
            return;
        }

        /// <summary>
        /// Moves cached tooltip areas by a vertical scroll in pixels; 0 clears them all because
        /// drawing registers them again.
        /// </summary>
        internal void ResetCache(int vScroll)
        {
            if (vScroll == 0)
            {
                m_alTooltips.Clear();
                return;
            }
            // The fixed band, header plus docked rows, does not scroll; areas ending inside it
            // keep their place.
            int height = ColumnHeadersVisible ? ColumnHeaderHeight : 0;
            for (int i = 0; i < DockedRows; i++)
            {
                if (i < Rows.Count)
                {
                    height += Rows[i].Height;
                }
            }
            // Walks backward so removals do not shift the remaining indexes.
            for (int i = m_alTooltips.Count - 1; i >= 0; i--)
            {
                Rectangle trec = m_alTooltips[i].Bounds;
                // Areas below the band move up by the scrolled pixels: with a 20 px header, an
                // area from 100 to 116 and a 32 px scroll moves to 68 through 84.
                if (trec.Bottom > height)
                {
                    trec.Y -= vScroll;
                    // Areas that move above the band or start below the control are dropped.
                    if (trec.Bottom < height || trec.Top > this.Height)
                    {
                        m_alTooltips.RemoveAt(i);
                    }
                    else
                    {
                        m_alTooltips[i].Bounds = trec;
                    }
                }
            }
            
        }
        #endregion

        #region TouchScrolling
        /// <summary>
        /// Gesture start and the time of the latest move; OnMouseUp uses the first for the flick
        /// speed and the second to detect a pause before release.
        /// </summary>
        private uint m_TouchTime0;
        private uint m_TouchTime1;

        /// <summary>
        /// Inertia timer created in the constructor and disposed in Dispose.
        /// </summary>
        private Timer m_TouchScrollingTimer;
        private bool m_bTouchScrolling;
        private bool m_bEnableTouchScrolling;
        /// <summary>
        /// Total movement since the press, used for the start threshold and the row stepping.
        /// </summary>
        private int m_TouchScrollDiffX;
        private int m_TouchScrollDiffY;
        /// <summary>
        /// Momentum: movement since the last pause, turned into a per-tick speed on release and
        /// decayed by the timer.
        /// </summary>
        private int m_TouchAutoScrollDiffX;
        private int m_TouchAutoScrollDiffY;
        /// <summary>
        /// Axis chosen by the first large movement of a gesture.
        /// </summary>
        private bool m_TouchScrollVertical;
        /// <summary>
        /// Last pointer position, updated on press and on every touch move.
        /// </summary>
        private Point m_MousePosition = new Point(0, 0);
        /// <summary>
        /// Start threshold in pixels before scaling.
        /// </summary>
        private int m_touchSensitivity = 15;
        private TouchScrollDirection m_touchScrollDirection;
        #endregion

        /// <summary>
        /// Matches Control.Focus so focus can be posted with BeginInvoke.
        /// </summary>
        internal delegate bool FocusDelgate();
    }

    #region CheckBoxEditEventArgs
    /// <summary>
    /// Handler of CheckBoxEdit, raised by ToggleCheck before a checkbox flips; setting Cancel keeps
    /// the value.
    /// </summary>
    public delegate void CheckBoxEditHandler(object sender, CheckBoxEditEventArgs e);
    #endregion

    #region Columns stuff
    /// <summary>
    /// Handler of ColumnDrag, raised after a dragged column was moved.
    /// </summary>
    public delegate void ColumnDragHandler(object sender, ColumnDragEventArgs e);
    #endregion

    #region CustomizeCellEventArgs
    /// <summary>
    /// Turns CustomizeCell event on/off
    /// CustomizeCellMode.Change = CustomizeCell event is triggered on every change in the grid (slower)
    /// CustomizeCellMode.Clear = CustomizeCell event is triggered only on cell refresh (faster)
    /// </summary>
    public delegate void CustomizeCellHandler(object sender, CustomizeCellEventArgs e);
    #endregion

    #region CustomEditEventArgs
    /// <summary>
    /// Event BeforeCustomEdit is fired before activation of edit control (TextBoxEdit or CustomEdit)
    /// </summary>
    /// <seealso cref="Renvaren.Controls.SmartGrid.SmartGrid.BeforeCustomEdit" />
    public delegate void CustomEditHandler(object sender, CustomEditEventArgs e);
    #endregion

    #region CellClick
    /// <summary>
    /// Handler of CellClick (and HeaderClick) events in SmartGrid's cells.
    /// </summary>
    public delegate void CellClickHandler(object sender, CellEventArgs e);
    #endregion

    #region TextBoxEditEventArgs
    /// <summary>
    /// Handler of TextBoxEdit, raised by EndEdit with the old and new text before the cell is
    /// written.
    /// </summary>
    public delegate void TextBoxEditHandler(object sender, TextBoxEditEventArgs e);
    #endregion

    #region SelectionChanged and Changing
    /// <summary>
    /// Handler of SelectionChanging; setting Cancel in ActivateCell keeps the current cell and any
    /// open edit.
    /// </summary>
    public delegate void SelectionChangingHandler(object sender, SelectionChangingEventArgs e);
    #endregion
}
