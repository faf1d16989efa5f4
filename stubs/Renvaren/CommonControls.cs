// Stands in for the Renvaren toolkit (Renvaren.Controls.CommonControls): touch check box and radio
// button, touch panel, transparent label, toolbar with items, and a tab control. Each draws itself,
// keeps its state and raises its events.
using System;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Renvaren.Controls.CommonControls
{
    public enum Alignment
    {
        TopLeft = 0, TopCenter = 1, TopRight = 2,
        MiddleLeft = 3, MiddleCenter = 4, MiddleRight = 5,
        BottomLeft = 6, BottomCenter = 7, BottomRight = 8,
    }

    public enum FillDirection { Horizontal = 0, Vertical = 1 }
    public enum ToolbarItemSizeType { Auto = 0, Fixed = 1, FixedLimited = 2 }
    public enum ToolbarItemBehaviorType { None = 0, Button = 1, Focusable = 2 }
    public enum ToolbarDockType { Top = 0, Bottom = 1, Left = 2, Right = 3 }

    internal static class Align
    {
        internal static ContentAlignment ToContent(Alignment a)
        {
            int v = Math.Max(0, Math.Min(8, (int)a));
            return (ContentAlignment)(1 << ((v / 3) * 4 + v % 3));
        }
    }

    /// <summary>A check box with a large box for touch use.</summary>
    [DefaultEvent("CheckedChanged")]
    public class TouchCheckBox : Control
    {
        private CheckState _state;
        private Size _boxSize = new Size(14, 14);

        public TouchCheckBox()
        {
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw |
                     ControlStyles.UserPaint | ControlStyles.SupportsTransparentBackColor | ControlStyles.Selectable | ControlStyles.StandardClick, true);
            Size = new Size(100, 20);
        }

        public Size CheckBoxSize { get => _boxSize; set { _boxSize = value; Invalidate(); } }
        public Alignment TextAlignment { get; set; } = Alignment.MiddleLeft;
        public bool Checked { get => _state != CheckState.Unchecked; set => CheckState = value ? CheckState.Checked : CheckState.Unchecked; }
        public CheckState CheckState
        {
            get => _state;
            set
            {
                if (_state == value) return;
                _state = value;
                Invalidate();
                OnCheckedChanged(EventArgs.Empty);
            }
        }

        public event EventHandler CheckedChanged;
        protected virtual void OnCheckedChanged(EventArgs e) => CheckedChanged?.Invoke(this, e);

        /// <summary>What a click or the space key does: a check box toggles.</summary>
        protected virtual void Toggle()
        {
            Checked = !Checked;
        }

        protected override void OnClick(EventArgs e) { if (CanFocus) Focus(); Toggle(); base.OnClick(e); }
        protected override void OnKeyUp(KeyEventArgs e) { base.OnKeyUp(e); if (!e.Handled && e.KeyCode == Keys.Space) Toggle(); }
        protected override void OnGotFocus(EventArgs e) { Invalidate(); base.OnGotFocus(e); }
        protected override void OnLostFocus(EventArgs e) { Invalidate(); base.OnLostFocus(e); }
        protected override void OnTextChanged(EventArgs e) { Invalidate(); base.OnTextChanged(e); }

        protected virtual void DrawBox(Graphics g, Rectangle box)
        {
            ButtonState st = (_state == CheckState.Checked ? ButtonState.Checked : ButtonState.Normal) | (Enabled ? 0 : ButtonState.Inactive) | ButtonState.Flat;
            ControlPaint.DrawCheckBox(g, box, st);
            if (_state == CheckState.Indeterminate) g.FillRectangle(SystemBrushes.GrayText, Rectangle.Inflate(box, -3, -3));
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            var g = e.Graphics;
            if (BackColor.A != 0) using (var b = new SolidBrush(BackColor)) g.FillRectangle(b, ClientRectangle);
            var box = new Rectangle(1, (Height - _boxSize.Height) / 2, _boxSize.Width, _boxSize.Height);
            DrawBox(g, box);
            var tr = Rectangle.FromLTRB(box.Right + 4, 0, Width, Height);
            using (var fb = new SolidBrush(Enabled ? ForeColor : SystemColors.GrayText))
            using (var sf = Painter.Format(Align.ToContent(TextAlignment)))
                g.DrawString(Text, Font, fb, tr, sf);
            if (Focused) ControlPaint.DrawFocusRectangle(g, tr);
            base.OnPaint(e);
        }
    }

    /// <summary>A radio button: checking it unchecks the other radio buttons of its parent.</summary>
    public class TouchRadioButton : TouchCheckBox
    {
        protected override void Toggle() { Checked = true; }

        protected override void OnCheckedChanged(EventArgs e)
        {
            if (Checked && Parent != null)
                foreach (Control c in Parent.Controls)
                    if (c != this && c is TouchRadioButton rb) rb.Checked = false;
            base.OnCheckedChanged(e);
        }

        protected override void DrawBox(Graphics g, Rectangle box)
        {
            ControlPaint.DrawRadioButton(g, box, (Checked ? ButtonState.Checked : ButtonState.Normal) | (Enabled ? 0 : ButtonState.Inactive) | ButtonState.Flat);
        }
    }

    /// <summary>A panel that scrolls its controls by dragging as well as by its scroll bars.</summary>
    public class TouchPanel : Panel
    {
        private Point _dragStart;
        private Point _scrollStart;
        private bool _dragging;

        public TouchPanel() { AutoScroll = true; }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            _dragging = e.Button == MouseButtons.Left;
            _dragStart = e.Location;
            _scrollStart = new Point(-AutoScrollPosition.X, -AutoScrollPosition.Y);
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);
            if (_dragging) AutoScrollPosition = new Point(_scrollStart.X - (e.X - _dragStart.X), _scrollStart.Y - (e.Y - _dragStart.Y));
        }

        protected override void OnMouseUp(MouseEventArgs e) { _dragging = false; base.OnMouseUp(e); }
    }

    /// <summary>A label that lets its parent's background show through.</summary>
    public class TransparentLabel : Control, ISupportInitialize
    {
        public void BeginInit() { }
        public void EndInit() { FitText(); }

        public TransparentLabel()
        {
            SetStyle(ControlStyles.SupportsTransparentBackColor | ControlStyles.UserPaint | ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw, true);
            SetStyle(ControlStyles.Selectable, false);
            BackColor = Color.Transparent;
            TabStop = false;
        }

        public Alignment TextAlignment { get; set; } = Alignment.MiddleLeft;
        public override bool AutoSize { get => base.AutoSize; set { base.AutoSize = value; if (value) FitText(); } }

        private void FitText()
        {
            if (!AutoSize) return;
            var s = TextRenderer.MeasureText(Text ?? "", Font);
            Size = new Size(s.Width + 2, s.Height);
        }

        protected override void OnTextChanged(EventArgs e) { FitText(); Invalidate(); base.OnTextChanged(e); }
        protected override void OnFontChanged(EventArgs e) { FitText(); base.OnFontChanged(e); }

        protected override void OnPaint(PaintEventArgs e)
        {
            using (var fb = new SolidBrush(Enabled ? ForeColor : SystemColors.GrayText))
            using (var sf = Painter.Format(Align.ToContent(TextAlignment), true))
                e.Graphics.DrawString(Text, Font, fb, ClientRectangle, sf);
            base.OnPaint(e);
        }
    }

    /// <summary>One button of a ToolbarControl.</summary>
    [ToolboxItem(false), DesignTimeVisible(false)]
    public class ToolbarItem : Component
    {
        private bool _visible = true, _enabled = true;
        private Size _customSize = new Size(40, 40);
        internal ToolbarControl Owner;

        public string Name { get; set; } = "";
        public string Text { get; set; } = "";
        public Font Font { get; set; }
        public bool Enabled { get => _enabled; set { _enabled = value; Owner?.Invalidate(); } }
        public bool Visible { get => _visible; set { _visible = value; Owner?.Invalidate(); } }
        public Size CustomSize { get => _customSize; set { _customSize = value; Owner?.Invalidate(); } }
        public ToolbarItemSizeType ItemSizeType { get; set; } = ToolbarItemSizeType.FixedLimited;
        public ToolbarItemBehaviorType ToolbarItemBehavior { get; set; } = ToolbarItemBehaviorType.Button;
        public Image ImageDefault { get; set; }
        public Image ImageDefaultVGA { get; set; }
        public Color FocusedColor { get; set; } = Color.Orange;
        public Color BackColor { get; set; } = Color.Transparent;
        public bool AutoTransparent { get; set; }
        public bool StretchImage { get; set; }
        public Alignment ImageAlignment { get; set; } = Alignment.MiddleCenter;
        public Alignment TextAlignment { get; set; } = Alignment.BottomCenter;
        internal bool Selectable => _visible && _enabled && ToolbarItemBehavior != ToolbarItemBehaviorType.None;
    }

    public class ToolbarItemCollection : Collection<ToolbarItem>
    {
        private readonly ToolbarControl _owner;
        internal ToolbarItemCollection(ToolbarControl owner) { _owner = owner; }
        protected override void InsertItem(int index, ToolbarItem item) { base.InsertItem(index, item); item.Owner = _owner; _owner.Invalidate(); }
        protected override void RemoveItem(int index) { this[index].Owner = null; base.RemoveItem(index); _owner.Invalidate(); }
    }

    /// <summary>A row or column of image buttons; entering one (click, Enter or ItemEnter) raises ItemEntered.</summary>
    [DefaultEvent("ItemEntered")]
    public class ToolbarControl : Control
    {
        private int _selected = -1;
        private BorderStyle _border;

        public ToolbarControl()
        {
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw |
                     ControlStyles.UserPaint | ControlStyles.Selectable, true);
            Items = new ToolbarItemCollection(this);
        }

        public ToolbarItemCollection Items { get; }
        public ToolbarDockType DockType { get; set; } = ToolbarDockType.Top;
        public byte ArrowsTransparency { get; set; }
        public bool EnableTouchScrolling { get; set; }
        public Alignment ItemsAlignment { get; set; } = Alignment.MiddleCenter;
        public bool SelectBeforeScrolling { get; set; }
        public bool StretchBackgroundImage { get; set; }
        public BorderStyle BorderStyle { get => _border; set { _border = value; Invalidate(); } }

        public int SelectedIndex
        {
            get => _selected;
            set { if (value < -1 || value >= Items.Count) value = -1; if (_selected == value) return; _selected = value; Invalidate(); }
        }

        public event EventHandler ItemEntered;
        protected virtual void OnItemEntered(EventArgs e) => ItemEntered?.Invoke(this, e);

        /// <summary>Selects the item and enters it, as a click on it does.</summary>
        public void ItemEnter(int index)
        {
            if (index < 0 || index >= Items.Count || !Items[index].Selectable) return;
            SelectedIndex = index;
            OnItemEntered(EventArgs.Empty);
        }

        private bool Vertical => DockType == ToolbarDockType.Left || DockType == ToolbarDockType.Right;

        private Rectangle ItemBounds(int index)
        {
            int pos = 0;
            for (int i = 0; i < Items.Count; i++)
            {
                var it = Items[i];
                if (!it.Visible) { if (i == index) return Rectangle.Empty; continue; }
                Size s = it.CustomSize;
                int len = Vertical ? s.Height : s.Width;
                if (it.ItemSizeType == ToolbarItemSizeType.FixedLimited) len = Math.Min(len, Vertical ? Height : Width);
                if (i == index) return Vertical ? new Rectangle(0, pos, Width, len) : new Rectangle(pos, 0, len, Height);
                pos += len;
            }
            return Rectangle.Empty;
        }

        private int HitTest(Point p)
        {
            for (int i = 0; i < Items.Count; i++) if (ItemBounds(i).Contains(p)) return i;
            return -1;
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            if (CanFocus) Focus();
            int i = HitTest(e.Location);
            if (i >= 0 && Items[i].Selectable) SelectedIndex = i;
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            base.OnMouseUp(e);
            int i = HitTest(e.Location);
            if (i >= 0 && i == _selected && Items[i].ToolbarItemBehavior == ToolbarItemBehaviorType.Button) ItemEnter(i);
        }

        protected override bool IsInputKey(Keys keyData)
        {
            var k = keyData & Keys.KeyCode;
            return k == Keys.Left || k == Keys.Right || k == Keys.Up || k == Keys.Down || k == Keys.Enter || base.IsInputKey(keyData);
        }

        protected override void OnKeyDown(KeyEventArgs e)
        {
            base.OnKeyDown(e);
            if (e.Handled) return;
            int dir = 0;
            if (e.KeyCode == (Vertical ? Keys.Down : Keys.Right)) dir = 1;
            else if (e.KeyCode == (Vertical ? Keys.Up : Keys.Left)) dir = -1;
            else if (e.KeyCode == Keys.Enter && _selected >= 0) { ItemEnter(_selected); e.Handled = true; return; }
            if (dir == 0) return;
            for (int i = _selected + dir; i >= 0 && i < Items.Count; i += dir)
                if (Items[i].Selectable) { SelectedIndex = i; break; }
            e.Handled = true;
        }

        protected override void OnGotFocus(EventArgs e) { Invalidate(); base.OnGotFocus(e); }
        protected override void OnLostFocus(EventArgs e) { Invalidate(); base.OnLostFocus(e); }

        protected override void OnPaint(PaintEventArgs e)
        {
            var g = e.Graphics;
            using (var b = new SolidBrush(BackColor)) g.FillRectangle(b, ClientRectangle);
            if (BackgroundImage != null)
            {
                if (StretchBackgroundImage) g.DrawImage(BackgroundImage, ClientRectangle);
                else g.DrawImage(BackgroundImage, 0, 0);
            }
            for (int i = 0; i < Items.Count; i++)
            {
                var it = Items[i];
                var r = ItemBounds(i);
                if (r.IsEmpty) continue;
                Color back = i == _selected && Focused ? it.FocusedColor : it.BackColor;
                if (back.A != 0) using (var b = new SolidBrush(back)) g.FillRectangle(b, r);
                var img = it.ImageDefault ?? it.ImageDefaultVGA;
                if (img != null)
                {
                    var ir = Painter.ImageRect(img, Rectangle.Inflate(r, -2, -2), Align.ToContent(it.ImageAlignment), it.StretchImage, Size.Empty);
                    if (it.Enabled) g.DrawImage(img, ir); else ControlPaint.DrawImageDisabled(g, img, ir.X, ir.Y, Color.Transparent);
                }
                if (!string.IsNullOrEmpty(it.Text))
                    using (var fb = new SolidBrush(it.Enabled ? ForeColor : SystemColors.GrayText))
                    using (var sf = Painter.Format(Align.ToContent(it.TextAlignment)))
                        g.DrawString(it.Text, it.Font ?? Font, fb, r, sf);
            }
            if (_border != BorderStyle.None) ControlPaint.DrawBorder(g, ClientRectangle, SystemColors.ControlDark, ButtonBorderStyle.Solid);
            base.OnPaint(e);
        }
    }

    /// <summary>The header of a tab page.</summary>
    public class TabItem
    {
        public string Text { get; set; } = "";
        public Font FocusedFont { get; set; } = new Font(Control.DefaultFont, FontStyle.Bold);
    }

    public class TabPage : Panel
    {
        public TabItem TabItem { get; } = new TabItem();
        public override string Text { get => TabItem.Text; set { TabItem.Text = value ?? ""; Parent?.Invalidate(); } }
    }

    public class TabPageCollection : Collection<TabPage>
    {
        private readonly TabControl _owner;
        internal TabPageCollection(TabControl owner) { _owner = owner; }
        protected override void InsertItem(int index, TabPage page) { base.InsertItem(index, page); _owner.Controls.Add(page); _owner.ShowPage(); }
        protected override void RemoveItem(int index) { _owner.Controls.Remove(this[index]); base.RemoveItem(index); _owner.ShowPage(); }
    }

    /// <summary>Pages with a row of tab headers; a click on a header shows its page.</summary>
    public class TabControl : Control
    {
        private int _selected;
        public TabControl()
        {
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw | ControlStyles.UserPaint, true);
            TabPages = new TabPageCollection(this);
        }
        public TabPageCollection TabPages { get; }
        private const int TabHeight = 22;

        internal void ShowPage()
        {
            for (int i = 0; i < TabPages.Count; i++)
            {
                TabPages[i].Bounds = new Rectangle(0, TabHeight, Width, Math.Max(0, Height - TabHeight));
                TabPages[i].Visible = i == _selected;
            }
            Invalidate();
        }

        private Rectangle Header(int i) => TabPages.Count == 0 ? Rectangle.Empty : new Rectangle(i * Width / TabPages.Count, 0, Width / TabPages.Count, TabHeight);

        protected override void OnResize(EventArgs e) { base.OnResize(e); ShowPage(); }
        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            for (int i = 0; i < TabPages.Count; i++) if (Header(i).Contains(e.Location)) { _selected = i; ShowPage(); return; }
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            using (var b = new SolidBrush(BackColor)) e.Graphics.FillRectangle(b, ClientRectangle);
            for (int i = 0; i < TabPages.Count; i++)
            {
                var r = Header(i);
                var ti = TabPages[i].TabItem;
                e.Graphics.FillRectangle(i == _selected ? SystemBrushes.Window : SystemBrushes.Control, r);
                ControlPaint.DrawBorder(e.Graphics, r, SystemColors.ControlDark, ButtonBorderStyle.Solid);
                using (var sf = Painter.Format(ContentAlignment.MiddleCenter))
                    e.Graphics.DrawString(ti.Text, i == _selected ? ti.FocusedFont : Font, SystemBrushes.ControlText, r, sf);
            }
            base.OnPaint(e);
        }
    }
}
