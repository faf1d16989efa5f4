// Stands in for the Renvaren toolkit (Renvaren.Controls.AdvancedList): a list whose rows are drawn from
// row templates made of text, button and image cells; it selects rows by mouse and keys, scrolls, lets
// the caller customise cells, and raises RowSelect, ButtonClick, CustomizeCell and ActiveRowChanged.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;
using System.Windows.Forms;

namespace Renvaren.Controls.AdvancedList
{
    public enum Alignment
    {
        TopLeft = 0, TopCenter = 1, TopRight = 2,
        MiddleLeft = 3, LeftCenter = 3, Default = 3,
        MiddleCenter = 4, MiddleRight = 5,
        BottomLeft = 6, BottomCenter = 7, BottomRight = 8,
    }

    public enum FillDirection { Horizontal = 0, LeftToRight = 0, Vertical = 1, TopToBottom = 1 }
    public enum BorderType { None = 0, Flat = 1, Sunken = 2, Raised = 3, InActive = 4 }

    [TypeConverter(typeof(ExpandableObjectConverter))]
    public class GradientColor
    {
        public GradientColor() : this(Color.Transparent, Color.Transparent, Color.Transparent, Color.Transparent, FillDirection.Vertical) { }
        public GradientColor(Color startColor, Color middleColor1, Color middleColor2, Color endColor, FillDirection fillDirection)
        {
            StartColor = startColor; MiddleColor1 = middleColor1; MiddleColor2 = middleColor2; EndColor = endColor; FillDirection = fillDirection;
        }
        public Color StartColor { get; set; }
        public Color MiddleColor1 { get; set; }
        public Color MiddleColor2 { get; set; }
        public Color EndColor { get; set; }
        public FillDirection FillDirection { get; set; }
        public bool CanDraw => StartColor.A != 0 || MiddleColor1.A != 0 || MiddleColor2.A != 0 || EndColor.A != 0;
        internal void Draw(Graphics g, Rectangle r) { if (CanDraw) Painter.Fill(g, r, StartColor, MiddleColor1, MiddleColor2, EndColor, 50, (int)FillDirection); }
    }

    internal static class Align
    {
        internal static ContentAlignment ToContent(Alignment a)
        {
            int v = Math.Max(0, Math.Min(8, (int)a));
            return (ContentAlignment)(1 << ((v / 3) * 4 + v % 3));
        }
    }

    /// <summary>Where a cell takes its content: a column of the row's data or a constant.</summary>
    [TypeConverter(typeof(ExpandableObjectConverter))]
    public class CellSource
    {
        public int ColumnIndex { get; set; } = -1;
        public object ConstantData { get; set; }
        internal object Get(Row row)
        {
            if (ColumnIndex >= 0 && row != null && ColumnIndex < row.Data.Length) return row.Data[ColumnIndex];
            return ConstantData;
        }
    }

    /// <summary>A cell of a row template: its place in the row and how it draws.</summary>
    [ToolboxItem(false), DesignTimeVisible(false)]
    public abstract class Cell : Component
    {
        public string Name { get; set; } = "";
        public string DesignName { get; set; } = "";
        /// <summary>Place in the row; a width or height of -1 reaches the row's right or bottom edge.</summary>
        public Rectangle Bounds { get; set; } = new Rectangle(0, 0, 50, 16);
        public Point Location { get => Bounds.Location; set => Bounds = new Rectangle(value, Bounds.Size); }
        public Size Size { get => Bounds.Size; set => Bounds = new Rectangle(Bounds.Location, value); }
        public AnchorStyles Anchor { get; set; } = AnchorStyles.Top | AnchorStyles.Left;
        public bool Visible { get; set; } = true;
        public Color ForeColor { get; set; } = SystemColors.ControlText;
        public Color BackColor { get; set; } = Color.Transparent;
        public Color SelectedForeColor { get; set; } = Color.Empty;
        public Color SelectedBackColor { get; set; } = Color.Empty;
        public Alignment Alignment { get; set; } = Alignment.MiddleLeft;
        public BorderType Border { get; set; } = BorderType.None;
        public bool AutoTransparent { get; set; }
        public bool CustomizeCell { get; set; }
        public CellSource CellSource { get; set; } = new CellSource();

        internal Cell Copy() => (Cell)MemberwiseClone();

        internal Rectangle Place(Rectangle row)
        {
            var b = Bounds;
            int w = b.Width < 0 ? row.Width - b.X : b.Width;
            int h = b.Height < 0 ? row.Height - b.Y : b.Height;
            return new Rectangle(row.X + b.X, row.Y + b.Y, Math.Max(0, w), Math.Max(0, h));
        }

        internal virtual void Draw(Graphics g, Rectangle r, object data, bool selected, Font font)
        {
            Color back = selected && !SelectedBackColor.IsEmpty ? SelectedBackColor : BackColor;
            if (back.A != 0) using (var b = new SolidBrush(back)) g.FillRectangle(b, r);
            switch (Border)
            {
                case BorderType.Flat: ControlPaint.DrawBorder(g, r, SystemColors.ControlDark, ButtonBorderStyle.Solid); break;
                case BorderType.Sunken: ControlPaint.DrawBorder3D(g, r, Border3DStyle.SunkenOuter); break;
                case BorderType.Raised: ControlPaint.DrawBorder3D(g, r, Border3DStyle.Raised); break;
                case BorderType.InActive: ControlPaint.DrawBorder(g, r, SystemColors.InactiveBorder, ButtonBorderStyle.Solid); break;
            }
        }

        internal static void DrawImage(Graphics g, Image img, Rectangle r, Color transparent)
        {
            if (transparent.IsEmpty || transparent.A == 0) { g.DrawImage(img, r); return; }
            using (var ia = new System.Drawing.Imaging.ImageAttributes())
            {
                ia.SetColorKey(transparent, transparent);
                g.DrawImage(img, r, 0, 0, img.Width, img.Height, GraphicsUnit.Pixel, ia);
            }
        }
    }

    public class TextCell : Cell
    {
        public Font TextFont { get; set; }
        public bool AutoHeight { get; set; }
        public Alignment TextAlignment { get => Alignment; set => Alignment = value; }

        internal override void Draw(Graphics g, Rectangle r, object data, bool selected, Font font)
        {
            base.Draw(g, r, data, selected, font);
            string s = Convert.ToString(data, CultureInfo.CurrentCulture) ?? "";
            if (s.Length == 0) return;
            Color fc = selected && !SelectedForeColor.IsEmpty ? SelectedForeColor : ForeColor;
            using (var b = new SolidBrush(fc))
            using (var sf = Painter.Format(Align.ToContent(Alignment), AutoHeight))
                g.DrawString(s, TextFont ?? font, b, r, sf);
        }
    }

    public class ImageCell : Cell
    {
        public ImageList ImageList { get; set; }
        public int ImageIndex { get; set; } = -1;
        public Color TransparentColor { get; set; } = Color.Empty;

        internal Image ImageFor(object data)
        {
            if (data is Image img) return img;
            int idx = ImageIndex;
            if (data != null && int.TryParse(Convert.ToString(data, CultureInfo.InvariantCulture), out int d)) idx = d;
            return ImageList != null && idx >= 0 && idx < ImageList.Images.Count ? ImageList.Images[idx] : null;
        }

        internal override void Draw(Graphics g, Rectangle r, object data, bool selected, Font font)
        {
            base.Draw(g, r, data, selected, font);
            var img = ImageFor(data);
            if (img != null) DrawImage(g, img, Painter.ImageRect(img, r, Align.ToContent(Alignment), img.Width > r.Width || img.Height > r.Height, Size.Empty), TransparentColor);
        }
    }

    /// <summary>A cell that reacts to a click by raising the list's ButtonClick.</summary>
    public class ButtonCell : ImageCell
    {
        public Point ImagePosition { get; set; } = Point.Empty;
        public Alignment ImageAlignment { get; set; } = Alignment.MiddleCenter;
        public Alignment TextAlignment { get; set; } = Alignment.MiddleCenter;
        public bool Selectable { get; set; } = true;

        internal override void Draw(Graphics g, Rectangle r, object data, bool selected, Font font)
        {
            Color back = selected && !SelectedBackColor.IsEmpty ? SelectedBackColor : BackColor;
            if (back.A != 0) using (var b = new SolidBrush(back)) g.FillRectangle(b, r);
            if (Border != BorderType.None) ControlPaint.DrawBorder3D(g, r, Border == BorderType.InActive ? Border3DStyle.Flat : Border3DStyle.Raised);
            var img = ImageFor(data is string ? null : data);
            if (img != null)
            {
                var ir = Painter.ImageRect(img, Rectangle.Inflate(r, -1, -1), Align.ToContent(ImageAlignment), img.Width > r.Width || img.Height > r.Height, Size.Empty);
                if (!ImagePosition.IsEmpty) ir.Location = new Point(r.X + ImagePosition.X, r.Y + ImagePosition.Y);
                DrawImage(g, img, ir, TransparentColor);
            }
            if (data is string s && s.Length > 0)
                using (var b = new SolidBrush(ForeColor))
                using (var sf = Painter.Format(Align.ToContent(TextAlignment)))
                    g.DrawString(s, font, b, r, sf);
        }
    }

    public class CellTemplateCollection : Collection<Cell> { }

    /// <summary>How a row looks: its height, colours and cells.</summary>
    [ToolboxItem(false), DesignTimeVisible(false)]
    public class RowTemplate : Component
    {
        public string Name { get; set; } = "";
        public int Height { get; set; } = 20;
        public Color BackColor { get; set; } = Color.Transparent;
        public Color ForeColor { get; set; } = SystemColors.ControlText;
        public GradientColor GradientBackColor { get; set; } = new GradientColor();
        public CellTemplateCollection CellTemplates { get; } = new CellTemplateCollection();
        public Cell this[int index] => CellTemplates[index];

        /// <summary>Scales the row height and every cell's place and size.</summary>
        public void Scale(float factorX, float factorY)
        {
            Height = (int)Math.Round(Height * factorY);
            foreach (var c in CellTemplates)
            {
                var b = c.Bounds;
                c.Bounds = new Rectangle((int)Math.Round(b.X * factorX), (int)Math.Round(b.Y * factorY),
                    b.Width < 0 ? b.Width : (int)Math.Round(b.Width * factorX), b.Height < 0 ? b.Height : (int)Math.Round(b.Height * factorY));
            }
        }
    }

    public class TemplateCollection : Collection<RowTemplate>
    {
        private readonly AdvancedList _owner;
        internal TemplateCollection(AdvancedList owner) { _owner = owner; }
        protected override void InsertItem(int index, RowTemplate item) { base.InsertItem(index, item); _owner.Invalidate(); }
    }

    /// <summary>A data row: its column values and which templates draw it.</summary>
    public class Row
    {
        /// <summary>A row of the given templates; data is an array or list of the column values.</summary>
        public Row(int templateIndex, int selectedTemplateIndex, System.Collections.IList data) : this(templateIndex, selectedTemplateIndex, -1, -1, data) { }
        public Row(int templateIndex, int selectedTemplateIndex, int alternateTemplateIndex, int alternateSelectedTemplateIndex, System.Collections.IList data)
        {
            TemplateIndex = templateIndex; SelectedTemplateIndex = selectedTemplateIndex;
            AlternateTemplateIndex = alternateTemplateIndex; AlternateSelectedTemplateIndex = alternateSelectedTemplateIndex;
            Data = new object[data?.Count ?? 0];
            data?.CopyTo(Data, 0);
        }
        internal AdvancedList Owner;
        internal object[] Data { get; set; }
        public object this[int index] { get => index >= 0 && index < Data.Length ? Data[index] : null; set { if (index >= 0 && index < Data.Length) Data[index] = value; Owner?.Invalidate(); } }
        public int TemplateIndex { get; set; }
        public int SelectedTemplateIndex { get; set; }
        internal int AlternateTemplateIndex { get; set; }
        internal int AlternateSelectedTemplateIndex { get; set; }
        public object Tag { get; set; }
        public int Index => Owner == null ? -1 : Owner.DataRows.IndexOf(this);
        public bool Selected
        {
            get => Owner != null && Owner.ActiveRowIndex == Index && Index >= 0;
            set { if (Owner == null) return; if (value) Owner.ActiveRowIndex = Index; else if (Selected) Owner.ActiveRowIndex = -1; }
        }
        /// <summary>Removes the row from its list.</summary>
        public void Delete() => Owner?.DataRows.Remove(this);
    }

    public class RowCollection : Collection<Row>
    {
        private readonly AdvancedList _owner;
        internal RowCollection(AdvancedList owner) { _owner = owner; }
        protected override void InsertItem(int index, Row item) { item.Owner = _owner; base.InsertItem(index, item); _owner.RowsChanged(); }
        protected override void SetItem(int index, Row item) { item.Owner = _owner; base.SetItem(index, item); _owner.RowsChanged(); }
        protected override void RemoveItem(int index) { this[index].Owner = null; base.RemoveItem(index); _owner.RowsChanged(); }
        protected override void ClearItems() { foreach (var r in this) r.Owner = null; base.ClearItems(); _owner.RowsChanged(); }
    }

    /// <summary>The image lists the list's cells draw from; replacing one updates the cells that use it.</summary>
    public class ImageListCollection : Collection<ImageList>
    {
        private readonly AdvancedList _owner;
        internal ImageListCollection(AdvancedList owner) { _owner = owner; }
        protected override void SetItem(int index, ImageList item)
        {
            var old = this[index];
            base.SetItem(index, item);
            foreach (var t in _owner.Templates)
                foreach (var c in t.CellTemplates)
                    if (c is ImageCell ic && ic.ImageList == old) ic.ImageList = item;
            _owner.Invalidate();
        }
    }

    public class RowEventArgs : EventArgs
    {
        public RowEventArgs(int rowIndex, Row row) { RowIndex = rowIndex; Row = row; }
        public int RowIndex { get; }
        public Row Row { get; }
    }

    public class CellEventArgs : EventArgs
    {
        public CellEventArgs(int rowIndex, int cellIndex, Cell cell) { RowIndex = rowIndex; CellIndex = cellIndex; Cell = cell; }
        public int RowIndex { get; }
        internal int CellIndex { get; }
        public Cell Cell { get; }
    }

    public class CustomizeCellEventArgs : EventArgs
    {
        public CustomizeCellEventArgs(Cell cell, object data, Row dataRow) { Cell = cell; Data = data; DataRow = dataRow; }
        /// <summary>A copy of the cell template; changes apply to this drawing only.</summary>
        public Cell Cell { get; }
        public object Data { get; set; }
        public Row DataRow { get; }
    }

    public delegate void RowEventHandler(object sender, RowEventArgs e);
    public delegate void CellEventHandler(object sender, CellEventArgs e);
    public delegate void CustomizeCellEventHandler(object sender, CustomizeCellEventArgs e);

    public class AdvancedList : Control
    {
        private int _active = -1, _scroll, _redrawSuspended;
        private Renvaren.Controls.ScrollBar.VScrollBar _scrollBar;
        private BorderStyle _border;
        private int _dragY = -1, _dragScroll;

        public AdvancedList()
        {
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw |
                     ControlStyles.UserPaint | ControlStyles.Selectable, true);
            DataRows = new RowCollection(this);
            Templates = new TemplateCollection(this);
            ImageLists = new ImageListCollection(this);
            BackColor = SystemColors.Window;
        }

        public RowCollection DataRows { get; }
        public TemplateCollection Templates { get; }
        public ImageListCollection ImageLists { get; }

        /// <summary>Inserts a row at a position (the end when the position is past it).</summary>
        public void InsertRow(Row row, int index) => DataRows.Insert(Math.Max(0, Math.Min(index, DataRows.Count)), row);

        /// <summary>Scrolls the list so that the row is shown.</summary>
        public void EnsureVisible(int index) { if (index >= 0 && index < DataRows.Count) { ScrollRowIntoView(index); Invalidate(); } }
        public int ActiveTemplateIndex { get; set; }
        public int SelectedTemplateIndex { get; set; } = -1;
        public int AlternateTemplateIndex { get; set; } = -1;
        public bool DelayLoad { get; set; }
        public bool FocusOnClick { get; set; } = true;
        public bool AutoSelectRow { get; set; } = true;
        public bool KeyNavigation { get; set; } = true;
        public bool TouchScrolling { get; set; }
        public int ScrollbarWidth { get; set; } = 10;
        public GradientColor GradientBackColor { get; set; } = new GradientColor();
        public Color GridColor { get; set; } = SystemColors.ControlLight;
        public bool GridLines { get; set; }
        public Color TooltipForeColor { get; set; } = SystemColors.InfoText;
        public BorderStyle BorderStyle { get => _border; set { _border = value; Invalidate(); } }

        /// <summary>An outside scroll bar that follows and moves the list.</summary>
        public Renvaren.Controls.ScrollBar.VScrollBar ScrollBar
        {
            get => _scrollBar;
            set
            {
                if (_scrollBar != null) _scrollBar.ValueChanged -= ScrollBarMoved;
                _scrollBar = value;
                if (_scrollBar != null) { _scrollBar.ValueChanged += ScrollBarMoved; UpdateScrollBar(); }
            }
        }

        public Row SelectedRow
        {
            get => _active >= 0 && _active < DataRows.Count ? DataRows[_active] : null;
            set => ActiveRowIndex = value == null ? -1 : DataRows.IndexOf(value);
        }

        public int ActiveRowIndex
        {
            get => _active;
            set
            {
                if (value < -1 || value >= DataRows.Count) value = -1;
                if (_active == value) return;
                _active = value;
                ScrollRowIntoView(value);
                Invalidate();
                OnActiveRowChanged(EventArgs.Empty);
                if (value >= 0) OnRowSelect(new RowEventArgs(value, DataRows[value]));
            }
        }

        public event EventHandler ActiveRowChanged;
        public event RowEventHandler RowSelect;
        public event CellEventHandler ButtonClick;
        public event CustomizeCellEventHandler CustomizeCell;
        protected virtual void OnActiveRowChanged(EventArgs e) => ActiveRowChanged?.Invoke(this, e);
        protected virtual void OnRowSelect(RowEventArgs e) => RowSelect?.Invoke(this, e);
        protected virtual void OnButtonClick(CellEventArgs e) => ButtonClick?.Invoke(this, e);
        protected virtual void OnCustomizeCell(CustomizeCellEventArgs e) => CustomizeCell?.Invoke(this, e);

        public void SuspendRedraw() => _redrawSuspended++;
        public void ResumeRedraw() { if (_redrawSuspended > 0) _redrawSuspended--; if (_redrawSuspended == 0) { UpdateScrollBar(); Invalidate(); } }

        internal void RowsChanged()
        {
            if (_active >= DataRows.Count) _active = DataRows.Count - 1;
            if (_redrawSuspended == 0) { UpdateScrollBar(); Invalidate(); }
        }

        private RowTemplate TemplateFor(Row row, int index)
        {
            bool sel = index == _active;
            bool alt = index % 2 == 1;
            int t = row.TemplateIndex;
            if (alt && row.AlternateTemplateIndex >= 0) t = row.AlternateTemplateIndex;
            else if (alt && AlternateTemplateIndex >= 0 && row.TemplateIndex == ActiveTemplateIndex) t = AlternateTemplateIndex;
            if (sel)
            {
                int s = alt && row.AlternateSelectedTemplateIndex >= 0 ? row.AlternateSelectedTemplateIndex : row.SelectedTemplateIndex;
                if (s < 0) s = SelectedTemplateIndex;
                if (s >= 0) t = s;
            }
            if (t < 0 || t >= Templates.Count) t = Math.Min(Math.Max(0, ActiveTemplateIndex), Templates.Count - 1);
            return t >= 0 ? Templates[t] : null;
        }

        private int RowHeight(int i) => TemplateFor(DataRows[i], i)?.Height ?? 20;
        private int ContentHeight { get { int h = 0; for (int i = 0; i < DataRows.Count; i++) h += RowHeight(i); return h; } }
        private int ViewWidth => ClientSize.Width - (ScrollVisible ? ScrollbarWidth : 0);
        private bool ScrollVisible => _scrollBar == null && ContentHeight > ClientSize.Height && ScrollbarWidth > 0;

        private Rectangle RowRect(int index)
        {
            int y = -_scroll;
            for (int i = 0; i < index; i++) y += RowHeight(i);
            return new Rectangle(0, y, ViewWidth, RowHeight(index));
        }

        private int RowAt(int y)
        {
            int top = -_scroll;
            for (int i = 0; i < DataRows.Count; i++) { int h = RowHeight(i); if (y >= top && y < top + h) return i; top += h; }
            return -1;
        }

        private void ScrollRowIntoView(int index)
        {
            if (index < 0) return;
            var r = RowRect(index);
            if (r.Top < 0) _scroll += r.Top;
            else if (r.Bottom > ClientSize.Height) _scroll += r.Bottom - ClientSize.Height;
            ClampScroll();
        }

        private void ClampScroll()
        {
            _scroll = Math.Max(0, Math.Min(_scroll, Math.Max(0, ContentHeight - ClientSize.Height)));
            UpdateScrollBar();
        }

        private bool _syncing;
        private void UpdateScrollBar()
        {
            if (_scrollBar == null || _syncing) return;
            _syncing = true;
            _scrollBar.Minimum = 0;
            _scrollBar.LargeChange = Math.Max(1, ClientSize.Height);
            _scrollBar.Maximum = Math.Max(0, ContentHeight - 1);
            _scrollBar.Value = _scroll;
            _syncing = false;
        }

        private void ScrollBarMoved(object sender, EventArgs e)
        {
            if (_syncing) return;
            _scroll = _scrollBar.Value;
            Invalidate();
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            if (_redrawSuspended > 0) return;
            var g = e.Graphics;
            using (var b = new SolidBrush(BackColor)) g.FillRectangle(b, ClientRectangle);
            GradientBackColor?.Draw(g, ClientRectangle);
            int y = -_scroll;
            for (int i = 0; i < DataRows.Count && y < ClientSize.Height; i++)
            {
                var row = DataRows[i];
                var t = TemplateFor(row, i);
                int h = t?.Height ?? 20;
                var rr = new Rectangle(0, y, ViewWidth, h);
                y += h;
                if (rr.Bottom < 0 || t == null) continue;
                bool sel = i == _active;
                if (t.BackColor.A != 0) using (var b = new SolidBrush(t.BackColor)) g.FillRectangle(b, rr);
                t.GradientBackColor?.Draw(g, rr);
                foreach (var cell in t.CellTemplates)
                {
                    if (!cell.Visible) continue;
                    var c = cell;
                    object data = cell.CellSource?.Get(row);
                    if (cell.CustomizeCell)
                    {
                        var ea = new CustomizeCellEventArgs(cell.Copy(), data, row);
                        OnCustomizeCell(ea);
                        c = ea.Cell; data = ea.Data;
                    }
                    c.Draw(g, c.Place(rr), data, sel, Font);
                }
                if (GridLines) using (var p = new Pen(GridColor)) g.DrawLine(p, rr.Left, rr.Bottom - 1, rr.Right, rr.Bottom - 1);
            }
            if (ScrollVisible)
            {
                int ch = ContentHeight, vh = ClientSize.Height;
                int th = Math.Max(10, vh * vh / Math.Max(1, ch));
                int ty = (vh - th) * _scroll / Math.Max(1, ch - vh);
                g.FillRectangle(SystemBrushes.ControlDark, ViewWidth + 1, ty, Math.Max(2, ScrollbarWidth - 2), th);
            }
            if (_border != BorderStyle.None) ControlPaint.DrawBorder(g, ClientRectangle, SystemColors.ControlDark, ButtonBorderStyle.Solid);
            base.OnPaint(e);
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            if (FocusOnClick && CanFocus) Focus();
            _dragY = TouchScrolling ? e.Y : -1;
            _dragScroll = _scroll;
            int i = RowAt(e.Y);
            if (i < 0) return;
            if (AutoSelectRow) ActiveRowIndex = i;
            var t = TemplateFor(DataRows[i], i);
            if (t == null) return;
            var rr = RowRect(i);
            for (int c = 0; c < t.CellTemplates.Count; c++)
                if (t.CellTemplates[c] is ButtonCell bc && bc.Visible && bc.Place(rr).Contains(e.Location))
                { OnButtonClick(new CellEventArgs(i, c, bc)); break; }
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);
            if (_dragY < 0 || e.Button != MouseButtons.Left) return;
            _scroll = _dragScroll - (e.Y - _dragY);
            ClampScroll();
            Invalidate();
        }

        protected override void OnMouseUp(MouseEventArgs e) { _dragY = -1; base.OnMouseUp(e); }

        protected override void OnMouseWheel(MouseEventArgs e)
        {
            base.OnMouseWheel(e);
            _scroll -= e.Delta / 4;
            ClampScroll();
            Invalidate();
        }

        protected override bool IsInputKey(Keys keyData)
        {
            var k = keyData & Keys.KeyCode;
            return (KeyNavigation && (k == Keys.Up || k == Keys.Down)) || base.IsInputKey(keyData);
        }

        protected override void OnKeyDown(KeyEventArgs e)
        {
            base.OnKeyDown(e);
            if (e.Handled || !KeyNavigation) return;
            if (e.KeyCode == Keys.Down && _active < DataRows.Count - 1) { ActiveRowIndex = _active + 1; e.Handled = true; }
            else if (e.KeyCode == Keys.Up && _active > 0) { ActiveRowIndex = _active - 1; e.Handled = true; }
        }

        protected override void OnResize(EventArgs e) { base.OnResize(e); ClampScroll(); }
        protected override void OnGotFocus(EventArgs e) { Invalidate(); base.OnGotFocus(e); }
        protected override void OnLostFocus(EventArgs e) { Invalidate(); base.OnLostFocus(e); }
    }
}
