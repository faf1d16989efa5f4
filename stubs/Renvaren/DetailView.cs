// Stands in for the Renvaren toolkit (Renvaren.Controls.DetailView.DetailView): a form-like view that
// lays its items out in rows and pages (an ItemPageBreak ends a page), draws each item's label and
// value, lets the user edit text/numeric/combo items in place, toggles check items and raises the
// item and page events.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Renvaren.Controls.DetailView
{
    /// <summary>The items of a DetailView, in layout order.</summary>
    public class ItemCollection : Collection<Item>
    {
        private readonly DetailView _owner;
        internal ItemCollection(DetailView owner) { _owner = owner; }
        protected override void InsertItem(int index, Item item) { base.InsertItem(index, item); item.Parent = _owner; _owner.RelayoutItems(); }
        protected override void SetItem(int index, Item item) { this[index].Parent = null; base.SetItem(index, item); item.Parent = _owner; _owner.RelayoutItems(); }
        protected override void RemoveItem(int index) { var it = this[index]; base.RemoveItem(index); if (_owner.SelectedItem == it) _owner.SelectedItem = null; it.Parent = null; _owner.RelayoutItems(); }
        protected override void ClearItems() { foreach (var i in this) i.Parent = null; base.ClearItems(); _owner.SelectedItem = null; _owner.RelayoutItems(); }
    }

    /// <summary>A page of a DetailView: the items up to and ending with an ItemPageBreak.</summary>
    public class Page
    {
        private readonly DetailView _owner;
        internal Page(DetailView owner, int index, ItemPageBreak pagingItem) { _owner = owner; Index = index; PagingItem = pagingItem; }
        public int Index { get; }
        /// <summary>Number of items on the page (the page break not counted).</summary>
        public int Count => Items.Count;
        /// <summary>The page's items by their place on the page.</summary>
        public Item this[int index] => Items[index];
        /// <summary>Index in the view's Items of the page's first item.</summary>
        public int FirstIndex => Items.Count > 0 ? _owner.Items.IndexOf(Items[0]) : (PagingItem != null ? _owner.Items.IndexOf(PagingItem) : 0);
        public bool IsCurrent => _owner.CurrentPageIndex == Index;
        /// <summary>Turns the view to this page.</summary>
        public void Show() => _owner.CurrentPageIndex = Index;
        /// <summary>The page break that ends the page (Nothing for items after the last break).</summary>
        public ItemPageBreak PagingItem { get; }
        /// <summary>The page's title (its page break's text).</summary>
        public string Text
        {
            get => PagingItem?.Text ?? "";
            set { if (PagingItem != null) { PagingItem.Text = value; _owner.Invalidate(); } }
        }
        internal readonly List<Item> Items = new List<Item>();
        internal bool Shown => PagingItem == null || PagingItem.Visible;
    }

    public class PageCollection : ReadOnlyCollection<Page>
    {
        internal PageCollection(IList<Page> pages) : base(pages) { }
    }

    /// <summary>The drop-down list a DetailView opens for a combo item.</summary>
    [ToolboxItem(false)]
    public class DVComboBox : ComboBox
    {
        public DVComboBox() { DropDownStyle = ComboBoxStyle.DropDownList; Visible = false; TabStop = false; }
        /// <summary>Whether Enter opens the list of a selected combo item.</summary>
        public bool EnableEnterKeyDropDown { get; set; } = true;
    }

    public class DetailView : Control
    {
        /// <summary>Images the view draws (index 16: the combo box arrow).</summary>
        public static Image[] sImages = new Image[32];

        private readonly ItemCollection _items;
        private readonly List<Page> _pages = new List<Page>();
        private readonly Dictionary<Item, Rectangle> _bounds = new Dictionary<Item, Rectangle>();
        private readonly DVComboBox _combo = new DVComboBox();
        private ItemComboBox _comboItem;
        private Item _selected;
        private int _currentPage;
        private int _scroll, _contentHeight;
        private int _redrawSuspended;
        private bool _layoutDirty = true;
        private string _editText;
        private BorderStyle _borderStyle = BorderStyle.None;

        public DetailView()
        {
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw |
                     ControlStyles.UserPaint | ControlStyles.Selectable, true);
            _items = new ItemCollection(this);
            BackColor = SystemColors.Window;
            _combo.SelectionChangeCommitted += (s, e) => { if (_comboItem != null) _comboItem.SelectedIndex = _combo.SelectedIndex; };
            _combo.DropDownClosed += (s, e) => CloseComboList();
            _combo.KeyDown += (s, e) => { if (e.KeyCode == Keys.Escape || e.KeyCode == Keys.Enter) { e.Handled = true; CloseComboList(); } };
            Controls.Add(_combo);
        }

        public ItemCollection Items => _items;
        public PageCollection Pages { get { EnsureLayout(); return new PageCollection(_pages); } }
        public int PageCount { get { EnsureLayout(); return _pages.Count; } }
        public Page CurrentPage
        {
            get { EnsureLayout(); return _currentPage < _pages.Count ? _pages[_currentPage] : null; }
            set { if (value != null) CurrentPageIndex = value.Index; }
        }

        public int CurrentPageIndex
        {
            get => _currentPage;
            set
            {
                EnsureLayout();
                if (value < 0 || value >= _pages.Count || value == _currentPage) return;
                var e = new PageChangeEventArgs(_currentPage, value);
                OnPageChanging(e);
                if (e.Cancel || e.NewPageIndex < 0 || e.NewPageIndex >= _pages.Count) return;
                if (_selected != null && ItemPage(_selected) != e.NewPageIndex) SelectedItem = null;
                _currentPage = e.NewPageIndex;
                _scroll = 0;
                _layoutDirty = true;
                Invalidate();
                OnPageChanged(EventArgs.Empty);
            }
        }

        public Item SelectedItem
        {
            get => _selected;
            set
            {
                if (value != null && (value.Parent != this || !value.Selectable || !value.Enabled || !value.Visible)) value = null;
                if (_selected == value) return;
                if (value != null)
                {
                    // Turn to the item's page first; a PageChanged handler may select an item there.
                    int p = ItemPage(value);
                    if (p != _currentPage && p >= 0) { _currentPage = p; _scroll = 0; _layoutDirty = true; OnPageChanged(EventArgs.Empty); }
                    if (_selected == value) return;
                }
                var old = _selected;
                if (old != null)
                {
                    CommitEdit();
                    if (old is ItemComboBox oc && oc.DroppedDown) oc.DroppedDown = false;
                    old.OnLostFocus(old, new ItemEventArgs(old));
                    ItemLostFocus?.Invoke(this, new ItemEventArgs(old));
                }
                _selected = value;
                if (value != null)
                {
                    BeginEdit();
                    ScrollIntoView(value);
                    value.OnGotFocus(value, new ItemEventArgs(value));
                    ItemGotFocus?.Invoke(this, new ItemEventArgs(value));
                }
                Invalidate();
            }
        }

        public bool UseGradient { get; set; }
        public GradientColor GradientBackColor { get; set; } = new GradientColor(Color.White, Color.Gainsboro, FillDirection.Vertical);
        public Color DisabledForeColor { get; set; } = SystemColors.GrayText;
        public int PagerHeight { get; set; } = 22;
        public bool PagesNoPrefix { get; set; }
        public RenvarenPageStyle PagingStyle { get; set; } = RenvarenPageStyle.Tabs;
        public RenvarenPagesLocation PagesLocation { get; set; } = RenvarenPagesLocation.Top;
        public int ScrollbarWidth { get; set; } = 10;
        public int SeparatorWidth { get; set; } = 4;
        public int LabelWidth { get; set; } = 80;
        public bool EnableDesignTimeCustomItems { get; set; }
        public bool UseClickVisualize { get; set; }
        public bool TouchScrolling { get; set; }
        public AutoValidate AutoValidate { get; set; } = AutoValidate.EnablePreventFocusChange;
        public BorderStyle BorderStyle { get => _borderStyle; set { _borderStyle = value; Invalidate(); } }

        public event ItemEventHandler ItemGotFocus;
        public event ItemEventHandler ItemLostFocus;
        public event ItemEventHandler ItemClick;
        public event ItemEventHandler ItemChanged;
        public event EventHandler PageChanged;
        public event PageChangeEventHandler PageChanging;

        protected virtual void OnPageChanged(EventArgs e) => PageChanged?.Invoke(this, e);
        protected virtual void OnPageChanging(PageChangeEventArgs e) => PageChanging?.Invoke(this, e);
        internal void RaiseItemChanged(Item item) { ItemChanged?.Invoke(this, new ItemEventArgs(item)); Invalidate(); }
        internal void RaiseItemClick(Item item) => ItemClick?.Invoke(this, new ItemEventArgs(item));

        public void SuspendRedraw() => _redrawSuspended++;
        public void ResumeRedraw() { if (_redrawSuspended > 0) _redrawSuspended--; if (_redrawSuspended == 0) { _layoutDirty = true; Invalidate(); } }
        /// <summary>Lays the items out anew and redraws the view.</summary>
        public void UpdateControl() { _layoutDirty = true; Invalidate(); }

        /// <summary>Returns one of the view's inner controls by its type (the combo box list).</summary>
        public Control GetControl(Type type) => type != null && type.IsInstanceOfType(_combo) ? _combo : null;

        /// <summary>The item under a point of the client area on the current page, or Nothing.</summary>
        public ItemEventArgs GetItemAtPoint(Point p)
        {
            EnsureLayout();
            foreach (var kv in _bounds)
                if (kv.Value.Contains(p)) return new ItemEventArgs(kv.Key);
            return null;
        }

        /// <summary>The item's bounds in client coordinates (empty when it is not on the current page).</summary>
        public Rectangle GetItemBounds(Item item)
        {
            EnsureLayout();
            return item != null && _bounds.TryGetValue(item, out var r) ? r : Rectangle.Empty;
        }

        internal void RelayoutItems() { _layoutDirty = true; if (_redrawSuspended == 0) Invalidate(); }

        /// <summary>Sets an item's value as if the user had entered it (raises Changed).</summary>
        internal void SetEditValue(Item item, object value)
        {
            bool editing = item == _selected && _editText != null;
            if (editing) _editText = null;
            item.Value = value;
            item.OnChanged(item, new ItemEventArgs(item));
            if (editing) BeginEdit();
            Invalidate();
        }

        internal void FocusItem(Item item, bool focusView)
        {
            if (focusView && !Focused && CanFocus) Focus();
            SelectedItem = item;
        }

        // ---------------------------------------------------------------- layout

        private bool ShowPager => _pages.Count > 1;

        private Rectangle PagerRect
        {
            get
            {
                if (!ShowPager) return Rectangle.Empty;
                var c = ClientRectangle;
                switch (PagesLocation)
                {
                    case RenvarenPagesLocation.Bottom: return new Rectangle(c.X, c.Bottom - PagerHeight, c.Width, PagerHeight);
                    case RenvarenPagesLocation.Left: return new Rectangle(c.X, c.Y, Math.Min(c.Width / 3, 60), c.Height);
                    default: return new Rectangle(c.X, c.Y, c.Width, PagerHeight);
                }
            }
        }

        private Rectangle ItemArea
        {
            get
            {
                var c = ClientRectangle;
                if (_borderStyle != BorderStyle.None) c.Inflate(-1, -1);
                if (!ShowPager) return c;
                var p = PagerRect;
                switch (PagesLocation)
                {
                    case RenvarenPagesLocation.Bottom: return Rectangle.FromLTRB(c.Left, c.Top, c.Right, p.Top);
                    case RenvarenPagesLocation.Left: return Rectangle.FromLTRB(p.Right, c.Top, c.Right, c.Bottom);
                    default: return Rectangle.FromLTRB(c.Left, p.Bottom, c.Right, c.Bottom);
                }
            }
        }

        private int ItemPage(Item item)
        {
            EnsureLayout();
            for (int i = 0; i < _pages.Count; i++) if (_pages[i].Items.Contains(item)) return i;
            return -1;
        }

        private void BuildPages()
        {
            _pages.Clear();
            // A page break ends its page and carries its title (the forms end with one).
            var vorher = new List<Item>();
            foreach (var it in _items)
            {
                if (it is ItemPageBreak pb) { var p = new Page(this, _pages.Count, pb); p.Items.AddRange(vorher); _pages.Add(p); vorher.Clear(); continue; }
                vorher.Add(it);
            }
            if (vorher.Count > 0 || _pages.Count == 0) { var p = new Page(this, _pages.Count, null); p.Items.AddRange(vorher); _pages.Add(p); }
            if (_currentPage >= _pages.Count) _currentPage = _pages.Count - 1;
        }

        private void EnsureLayout()
        {
            if (!_layoutDirty) return;
            _layoutDirty = false;
            BuildPages();
            _bounds.Clear();
            var area = ItemArea;
            int x = area.Left, y = area.Top - _scroll, rowHeight = 0;
            var row = new List<Item>();
            foreach (var it in _pages[_currentPage].Items)
            {
                if (!it.Visible) continue;
                int w = it.ItemWidth > 0 ? Math.Min(it.ItemWidth, area.Width) : 0;
                bool wrap = row.Count > 0 && (it.NewLine || (w > 0 ? x + w > area.Right : x >= area.Right));
                if (wrap) { AlignRow(row, y, rowHeight); y += rowHeight; x = area.Left; rowHeight = 0; row.Clear(); }
                if (w == 0) w = area.Right - x;
                int h = it.LayoutHeight + (it.Style == RenvarenItemStyle.LabelTop ? LabelTopHeight(it, it.LayoutHeight) : 0);
                _bounds[it] = new Rectangle(x, y, Math.Max(0, w), h);
                row.Add(it);
                x += w;
                rowHeight = Math.Max(rowHeight, h);
            }
            AlignRow(row, y, rowHeight);
            _contentHeight = y + rowHeight + _scroll - area.Top;
        }

        private void AlignRow(List<Item> row, int y, int rowHeight)
        {
            foreach (var it in row)
            {
                var r = _bounds[it];
                int dy = it.LineAlign == VerticalAlignment.Top ? 0 : it.LineAlign == VerticalAlignment.Bottom ? rowHeight - r.Height : (rowHeight - r.Height) / 2;
                _bounds[it] = new Rectangle(r.X, y + dy, r.Width, r.Height);
            }
        }

        /// <summary>Splits an item's bounds into its label and text area.</summary>
        internal void SplitBounds(Item it, Rectangle b, out Rectangle label, out Rectangle text)
        {
            int sp = it.LabelWidth > 0 && it.Label.Length > 0 ? Math.Max(0, Item.ItemSpacing) : 0;
            if (it.Style == RenvarenItemStyle.LabelTop)
            {
                int lh = LabelTopHeight(it, b.Height / 2);
                label = new Rectangle(b.X, b.Y, b.Width, lh);
                text = new Rectangle(b.X, b.Y + lh, b.Width, b.Height - lh);
                return;
            }
            int lw = Math.Max(0, Math.Min(it.LabelWidth, b.Width));
            label = new Rectangle(b.X, b.Y, lw, b.Height);
            text = new Rectangle(b.X + lw + sp, b.Y, Math.Max(0, b.Width - lw - sp), b.Height);
        }

        private static int LabelTopHeight(Item it, int fallback) => it.LabelAutoHeight ? it.LabelFont.Height + 2 : it.LabelHeight > 0 ? it.LabelHeight : fallback;

        private Rectangle TextBounds(Item it)
        {
            SplitBounds(it, GetItemBounds(it), out _, out var tb);
            return tb;
        }

        private void ScrollIntoView(Item it)
        {
            EnsureLayout();
            var r = GetItemBounds(it);
            var area = ItemArea;
            if (r.IsEmpty) return;
            int old = _scroll;
            if (r.Bottom > area.Bottom) _scroll += r.Bottom - area.Bottom;
            if (r.Top < area.Top) _scroll -= area.Top - r.Top;
            if (_scroll < 0) _scroll = 0;
            if (old != _scroll) { _layoutDirty = true; Invalidate(); }
        }

        // ---------------------------------------------------------------- painting

        protected override void OnPaint(PaintEventArgs e)
        {
            if (_redrawSuspended > 0) return;
            EnsureLayout();
            var g = e.Graphics;
            if (UseGradient && GradientBackColor != null) GradientBackColor.DrawGradient(g, ClientRectangle);
            else using (var b = new SolidBrush(BackColor)) g.FillRectangle(b, ClientRectangle);
            if (ShowPager) DrawPager(g);
            var area = ItemArea;
            var clip = g.Clip;
            g.SetClip(area);
            foreach (var kv in _bounds)
                if (kv.Value.IntersectsWith(area) || kv.Value.Height == 0) kv.Key.PaintItem(g, kv.Value);
            g.Clip = clip;
            if (_contentHeight > area.Height && ScrollbarWidth > 0)
            {
                int th = Math.Max(10, area.Height * area.Height / _contentHeight);
                int ty = area.Top + (area.Height - th) * _scroll / Math.Max(1, _contentHeight - area.Height);
                g.FillRectangle(SystemBrushes.ControlDark, area.Right - ScrollbarWidth / 2 - 1, ty, Math.Max(2, ScrollbarWidth / 2), th);
            }
            if (_borderStyle != BorderStyle.None) ControlPaint.DrawBorder(g, ClientRectangle, SystemColors.ControlDark, ButtonBorderStyle.Solid);
            base.OnPaint(e);
        }

        private IEnumerable<KeyValuePair<int, Rectangle>> TabRects()
        {
            var pr = PagerRect;
            var shown = _pages.FindAll(p => p.Shown);
            if (shown.Count == 0) yield break;
            bool vertical = PagesLocation == RenvarenPagesLocation.Left;
            int n = shown.Count;
            for (int i = 0; i < n; i++)
            {
                yield return new KeyValuePair<int, Rectangle>(shown[i].Index, vertical
                    ? new Rectangle(pr.X, pr.Y + i * pr.Height / n, pr.Width, pr.Height / n)
                    : new Rectangle(pr.X + i * pr.Width / n, pr.Y, (i + 1) * pr.Width / n - i * pr.Width / n, pr.Height));
            }
        }

        private void DrawPager(Graphics g)
        {
            foreach (var t in TabRects())
            {
                var page = _pages[t.Key];
                bool cur = t.Key == _currentPage;
                bool on = page.PagingItem == null || page.PagingItem.Enabled;
                var r = t.Value;
                if (cur) Painter.Fill(g, r, SystemColors.Window, SystemColors.Control, SystemColors.Control, SystemColors.Control, 100, 1);
                else Painter.Fill(g, r, SystemColors.Control, SystemColors.ControlDark, SystemColors.ControlDark, SystemColors.ControlDark, 100, 1);
                ControlPaint.DrawBorder(g, r, SystemColors.ControlDarkDark, ButtonBorderStyle.Solid);
                string text = page.Text;
                if (PagesNoPrefix) text = text.Replace("&", "");
                using (var sf = Painter.Format(ContentAlignment.MiddleCenter))
                using (var f = page.PagingItem != null ? new Font(page.PagingItem.TextFont, cur ? FontStyle.Bold : FontStyle.Regular) : new Font(Font, FontStyle.Regular))
                using (var b = new SolidBrush(on ? ForeColor : DisabledForeColor))
                {
                    sf.HotkeyPrefix = PagesNoPrefix ? System.Drawing.Text.HotkeyPrefix.None : System.Drawing.Text.HotkeyPrefix.Show;
                    g.DrawString(text, f, b, r, sf);
                }
            }
        }

        // ---------------------------------------------------------------- editing

        private void BeginEdit()
        {
            _editText = null;
            if (_selected == null || !_selected.Editable) return;
            _editText = _selected.Text;
            _selected.SelectionStart = 0;
            _selected.SelectionLength = _editText.Length;
        }

        /// <summary>Applies the text typed into the selected item (raises its Changed when it differs).</summary>
        private void CommitEdit()
        {
            if (_selected == null || _editText == null) return;
            string typed = _selected.Text;
            string start = _editText;
            _editText = null;
            // A text item raised Changed with every key; a numeric or combo item takes its value now.
            if (_selected is ItemNumeric || (_selected is ItemComboBox && typed != start)) _selected.CommitText(typed);
        }

        private void TypeChar(char c)
        {
            var it = _selected;
            if (it == null || !it.Editable || !it.Enabled) return;
            if (_editText == null) BeginEdit();
            string s = it.Text;
            int start = Math.Max(0, Math.Min(it.SelectionStart, s.Length));
            int len = Math.Max(0, Math.Min(it.SelectionLength, s.Length - start));
            if (c == '\b')
            {
                if (len > 0) s = s.Remove(start, len);
                else if (start > 0) { s = s.Remove(start - 1, 1); start--; }
            }
            else
            {
                if (!it.AcceptChar(c)) return;
                s = s.Remove(start, len).Insert(start, c.ToString());
                start++;
            }
            SetTypedText(it, s, start);
        }

        /// <summary>Shows the typed text without reformatting it; the value is applied on commit.</summary>
        private void SetTypedText(Item it, string s, int caret)
        {
            if (it is ItemNumeric n) n.SetRawText(s); else if (it is ItemComboBox cb) cb.SetRawText(s); else it.Text = s;
            it.SelectionStart = caret;
            it.SelectionLength = 0;
            if (!(it is ItemNumeric) && !(it is ItemComboBox)) it.OnChanged(it, new ItemEventArgs(it));
            Invalidate();
        }

        internal void ShowComboList(ItemComboBox item, bool show)
        {
            if (!show) { if (_comboItem == item) CloseComboList(); return; }
            if (_selected != item) SelectedItem = item;
            _comboItem = item;
            _combo.Items.Clear();
            foreach (var o in item.ItemList) _combo.Items.Add(o ?? "");
            _combo.Font = item.TextFont;
            _combo.Bounds = TextBounds(item);
            _combo.SelectedIndex = item.SelectedIndex < _combo.Items.Count ? item.SelectedIndex : -1;
            _combo.Visible = true;
            _combo.Focus();
            try { _combo.DroppedDown = true; } catch (Exception) { }
        }

        private void CloseComboList()
        {
            var item = _comboItem;
            _comboItem = null;
            if (item == null) return;
            item.SetDroppedDownState(false);
            _combo.Visible = false;
            if (CanFocus) Focus();
            Invalidate();
        }

        // ---------------------------------------------------------------- input

        private List<Item> SelectableOnPage()
        {
            EnsureLayout();
            return _pages[_currentPage].Items.FindAll(i => i.Visible && i.Enabled && i.Selectable && i.Height > 0);
        }

        private void MoveSelection(int dir)
        {
            var list = SelectableOnPage();
            if (list.Count == 0) return;
            int i = _selected == null ? (dir > 0 ? -1 : list.Count) : list.IndexOf(_selected);
            i += dir;
            if (i < 0 || i >= list.Count) return;
            SelectedItem = list[i];
        }

        protected override bool IsInputKey(Keys keyData)
        {
            switch (keyData & Keys.KeyCode)
            {
                case Keys.Up: case Keys.Down: case Keys.Left: case Keys.Right: case Keys.Enter: case Keys.Tab: case Keys.Home: case Keys.End:
                    return true;
            }
            return base.IsInputKey(keyData);
        }

        protected override void OnKeyDown(KeyEventArgs e)
        {
            base.OnKeyDown(e);
            if (e.Handled) return;
            var it = _selected;
            switch (e.KeyCode)
            {
                case Keys.Down: MoveSelection(1); e.Handled = true; return;
                case Keys.Up: MoveSelection(-1); e.Handled = true; return;
                case Keys.Tab: MoveSelection(e.Shift ? -1 : 1); e.Handled = true; return;
                case Keys.PageDown: if (_currentPage < _pages.Count - 1) CurrentPageIndex = _currentPage + 1; e.Handled = true; return;
                case Keys.PageUp: if (_currentPage > 0) CurrentPageIndex = _currentPage - 1; e.Handled = true; return;
            }
            if (it == null) return;
            if (it.Editable && _editText != null)
            {
                int len = it.Text.Length;
                switch (e.KeyCode)
                {
                    case Keys.Left: it.SelectionStart = Math.Max(0, Math.Min(it.SelectionStart, len) - (it.SelectionLength > 0 ? 0 : 1)); it.SelectionLength = 0; Invalidate(); e.Handled = true; return;
                    case Keys.Right: it.SelectionStart = Math.Min(len, it.SelectionStart + Math.Max(it.SelectionLength, 1)); it.SelectionLength = 0; Invalidate(); e.Handled = true; return;
                    case Keys.Home: it.SelectionStart = 0; it.SelectionLength = 0; Invalidate(); e.Handled = true; return;
                    case Keys.End: it.SelectionStart = len; it.SelectionLength = 0; Invalidate(); e.Handled = true; return;
                    case Keys.Delete:
                        if (it.SelectionLength == 0 && it.SelectionStart < len) it.SelectionLength = 1;
                        if (it.SelectionLength > 0) { it.SelectionStart++; it.SelectionLength--; TypeChar('\b'); }
                        e.Handled = true; return;
                    case Keys.Enter: CommitEdit(); BeginEdit(); e.Handled = true; return;
                }
            }
            if (it is ItemComboBox cb && e.KeyCode == Keys.Enter && _combo.EnableEnterKeyDropDown) { cb.DroppedDown = !cb.DroppedDown; e.Handled = true; return; }
            if (it.HandleKey(e.KeyCode)) e.Handled = true;
        }

        protected override void OnKeyPress(KeyPressEventArgs e)
        {
            base.OnKeyPress(e);
            if (e.Handled || _selected == null) return;
            if (e.KeyChar == '\r' || e.KeyChar == '\t' || e.KeyChar == (char)27) return;
            if (_selected.Editable && (e.KeyChar == '\b' || !char.IsControl(e.KeyChar))) { TypeChar(e.KeyChar); e.Handled = true; }
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            if (CanFocus && !Focused) Focus();
            EnsureLayout();
            if (ShowPager && PagerRect.Contains(e.Location))
            {
                foreach (var t in TabRects())
                    if (t.Value.Contains(e.Location))
                    {
                        var pb = _pages[t.Key].PagingItem;
                        if (pb == null || pb.Enabled) CurrentPageIndex = t.Key;
                        return;
                    }
                return;
            }
            var hit = GetItemAtPoint(e.Location)?.Item;
            if (hit == null || !hit.Enabled) return;
            SplitBounds(hit, GetItemBounds(hit), out var lb, out var tb);
            if (lb.Contains(e.Location) && lb.Width > 0 && !hit.IsHeaderStyle) { hit.OnLabelClicked(hit, new ItemEventArgs(hit)); if (!hit.Selectable) return; }
            if (hit.Selectable) SelectedItem = hit;
            if (hit.Editable && _editText != null && tb.Contains(e.Location)) { hit.SelectionStart = hit.Text.Length; hit.SelectionLength = 0; Invalidate(); }
            if (tb.Contains(e.Location) && hit.Selectable) hit.HandleClick(e.Location, tb);
        }

        protected override void OnMouseWheel(MouseEventArgs e)
        {
            base.OnMouseWheel(e);
            var area = ItemArea;
            int max = Math.Max(0, _contentHeight - area.Height);
            _scroll = Math.Max(0, Math.Min(max, _scroll - e.Delta / 4));
            _layoutDirty = true;
            Invalidate();
        }

        protected override void OnGotFocus(EventArgs e) { base.OnGotFocus(e); Invalidate(); }
        protected override void OnLostFocus(EventArgs e)
        {
            base.OnLostFocus(e);
            if (!_combo.Focused) CommitEdit();
            if (_selected != null && _selected.Editable) BeginEdit();
            Invalidate();
        }

        protected override void OnResize(EventArgs e) { _layoutDirty = true; base.OnResize(e); }
        protected override void OnFontChanged(EventArgs e) { _layoutDirty = true; base.OnFontChanged(e); }

        protected override void Dispose(bool disposing)
        {
            if (disposing) foreach (var it in _items) it.Dispose();
            base.Dispose(disposing);
        }
    }
}
