// Stands in for the Renvaren toolkit (Renvaren.Controls.DetailView): the items a DetailView lays out,
// draws and lets the user edit (label, text, numeric, link, combo box, check box, page break).
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;
using System.Windows.Forms;

namespace Renvaren.Controls.DetailView
{
    /// <summary>One row element of a DetailView: a label area on the left (or on top) and a text area.</summary>
    [ToolboxItem(false), DesignTimeVisible(false)]
    public class Item : Component
    {
        private string _text = "";
        private string _label = "";
        private bool _enabled = true, _visible = true;
        private int _height = 20;
        private Font _labelFont, _textFont;

        public Item() { }

        /// <summary>The DetailView that holds the item (Nothing until added).</summary>
        public DetailView Parent { get; internal set; }
        public string Name { get; set; } = "";
        public object Tag { get; set; }
        public virtual string Text
        {
            get => _text;
            set { value = value ?? ""; if (_text == value) return; _text = value; TextChangedInternally(); Invalidate(); }
        }
        /// <summary>The item's value; for a plain item its text.</summary>
        public virtual object Value { get => Text; set => Text = value == null ? "" : Convert.ToString(value, CultureInfo.CurrentCulture); }
        /// <summary>The value as the user enters it; setting it raises Changed.</summary>
        public object EditValue
        {
            get => Value;
            set { if (Parent != null) Parent.SetEditValue(this, value); else { Value = value; OnChanged(this, new ItemEventArgs(this)); } }
        }
        public Color ErrorColor { get; set; } = Color.Empty;
        public string Label { get => _label; set { _label = value ?? ""; Invalidate(); } }
        private int _labelWidth = -1;
        /// <summary>Width of the label area; until it is set, the DetailView's LabelWidth.</summary>
        public int LabelWidth { get => _labelWidth >= 0 ? _labelWidth : Parent?.LabelWidth ?? 80; set { _labelWidth = value; Parent?.RelayoutItems(); } }
        public int LabelHeight { get; set; }
        /// <summary>With LabelTop, the label area is as high as the label font.</summary>
        public bool LabelAutoHeight { get; set; }
        /// <summary>The item is at least as high as its text font needs.</summary>
        public bool AutoHeight { get; set; }
        internal int LayoutHeight => AutoHeight && _height > 0 ? Math.Max(_height, TextFont.Height + 4) : _height;
        public Font LabelFont { get => _labelFont ?? Parent?.Font ?? Control.DefaultFont; set { _labelFont = value; Invalidate(); } }
        public Font TextFont { get => _textFont ?? Parent?.Font ?? Control.DefaultFont; set { _textFont = value; Invalidate(); } }
        public Color LabelForeColor { get; set; } = SystemColors.ControlText;
        public Color LabelBackColor { get; set; } = Color.Transparent;
        public HorizontalAlignment LabelAlignment { get; set; } = HorizontalAlignment.Left;
        public Color TextForeColor { get; set; } = SystemColors.WindowText;
        public Color TextBackColor { get; set; } = Color.Transparent;
        public HorizontalAlignment TextAlign { get; set; } = HorizontalAlignment.Left;
        /// <summary>Width of the whole item; 0 takes the rest of the row.</summary>
        public int ItemWidth { get; set; }
        public int Height { get => _height; set { _height = Math.Max(0, value); Parent?.RelayoutItems(); } }
        public bool NewLine { get; set; } = true;
        public VerticalAlignment LineAlign { get; set; } = VerticalAlignment.Middle;
        public RenvarenItemStyle Style { get; set; } = RenvarenItemStyle.Normal;
        public ItemBorder ItemBorder { get; set; } = ItemBorder.None;
        /// <summary>Space between every item's label and text area.</summary>
        public static int ItemSpacing { get; set; } = 2;
        /// <summary>Radius of every item's rounded corners.</summary>
        public static int ItemRoundedCornerSize { get; set; } = 6;
        /// <summary>Corners of a header item drawn rounded (radius ItemRoundedCornerSize).</summary>
        public RoundedCornerStyles RoundedCorner { get; set; } = RoundedCornerStyles.None;
        public ErrorBackground ErrorBackground { get; set; } = ErrorBackground.None;
        public bool ReadOnly { get; set; }
        public virtual bool Enabled { get => _enabled; set { if (_enabled == value) return; _enabled = value; if (!value && Parent?.SelectedItem == this) Parent.SelectedItem = null; Invalidate(); } }
        public bool Visible { get => _visible; set { if (_visible == value) return; _visible = value; if (!value && Parent?.SelectedItem == this) Parent.SelectedItem = null; Parent?.RelayoutItems(); } }
        public int Index => Parent == null ? -1 : Parent.Items.IndexOf(this);

        /// <summary>Selected text range while the item is edited.</summary>
        public int SelectionStart { get; set; }
        public int SelectionLength { get; set; }

        public event ItemEventHandler Changed;
        public event ItemEventHandler Clicked;
        public event ItemEventHandler LabelClicked;
        public event ItemEventHandler GotFocus;
        public event ItemEventHandler LostFocus;

        public virtual void OnChanged(object sender, ItemEventArgs e) { Changed?.Invoke(sender, e); Parent?.RaiseItemChanged(this); }
        public virtual void OnClicked(object sender, ItemEventArgs e) { Clicked?.Invoke(sender, e); Parent?.RaiseItemClick(this); }
        public virtual void OnLabelClicked(object sender, ItemEventArgs e) => LabelClicked?.Invoke(sender, e);
        public virtual void OnGotFocus(object sender, ItemEventArgs e) => GotFocus?.Invoke(sender, e);
        public virtual void OnLostFocus(object sender, ItemEventArgs e) => LostFocus?.Invoke(sender, e);

        /// <summary>Selects the item in its DetailView, turning to its page, and focuses the view.</summary>
        public void SetFocus() => SetFocus(true);

        /// <summary>Selects the item; with focusView the DetailView also takes the keyboard focus.</summary>
        public void SetFocus(bool focusView)
        {
            if (Parent == null) return;
            Parent.FocusItem(this, focusView);
        }

        /// <summary>Whether the user can select the item.</summary>
        internal virtual bool Selectable => false;
        /// <summary>Whether typing edits the item's text.</summary>
        internal virtual bool Editable => false;
        internal virtual bool AcceptChar(char c) => true;
        internal virtual void TextChangedInternally() { }
        /// <summary>Applies the text typed by the user and raises Changed.</summary>
        internal virtual void CommitText(string text) { Text = text; OnChanged(this, new ItemEventArgs(this)); }
        internal virtual void HandleClick(Point p, Rectangle textBounds) { OnClicked(this, new ItemEventArgs(this)); }
        internal virtual bool HandleKey(Keys key) => false;

        protected void Invalidate() => Parent?.Invalidate();

        internal bool IsHeaderStyle => Style == RenvarenItemStyle.Header || Style == RenvarenItemStyle.Gradient;

        /// <summary>Draws the label area (background, label text).</summary>
        protected virtual void DrawItemLabelArea(Graphics gr, Rectangle labelBounds)
        {
            if (labelBounds.Width <= 0 || labelBounds.Height <= 0) return;
            bool on = Enabled && !ReadOnly && (Parent == null || Parent.Enabled);
            if (LabelBackColor.A != 0 && on) using (var b = new SolidBrush(LabelBackColor)) gr.FillRectangle(b, labelBounds);
            if (Label.Length == 0) return;
            using (var fb = new SolidBrush(on || Parent == null ? LabelForeColor : Parent.DisabledForeColor))
            using (var sf = Painter.Format(LabelAlignment, StringAlignment.Center))
            {
                sf.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.Hide;
                gr.DrawString(Label, LabelFont, fb, labelBounds, sf);
            }
        }

        /// <summary>Draws the text area: background, border and the item's display text.</summary>
        protected virtual void DrawItemTextArea(Graphics gr, ref Rectangle textBounds)
        {
            if (textBounds.Width <= 0 || textBounds.Height <= 0) return;
            bool on = Enabled && (Parent == null || Parent.Enabled);
            bool selected = Parent != null && Parent.SelectedItem == this && Parent.Focused;
            if (IsHeaderStyle)
            {
                var gc = Parent?.GradientBackColor;
                Color c1 = LabelBackColor.A != 0 ? LabelBackColor : SystemColors.ActiveCaption;
                var clip = gr.Clip;
                if (RoundedCorner != RoundedCornerStyles.None)
                    using (var path = RoundedPath(textBounds, Math.Max(2, ItemRoundedCornerSize), RoundedCorner)) gr.SetClip(path, System.Drawing.Drawing2D.CombineMode.Intersect);
                Painter.Fill(gr, textBounds, c1, ControlPaint.Dark(c1), ControlPaint.Dark(c1), ControlPaint.Dark(c1), 100, 1);
                gr.Clip = clip;
            }
            else if (TextBackColor.A != 0 && on)
                using (var b = new SolidBrush(TextBackColor)) gr.FillRectangle(b, textBounds);
            else if (Editable && on)
                gr.FillRectangle(SystemBrushes.Window, textBounds);
            if (Style == RenvarenItemStyle.Line)
            {
                int y = textBounds.Top + textBounds.Height / 2;
                using (var p = new Pen(TextForeColor)) gr.DrawLine(p, textBounds.Left, y, textBounds.Right, y);
                return;
            }
            DrawBorder(gr, textBounds, selected);
            DrawContent(gr, textBounds, on, selected);
        }

        private static System.Drawing.Drawing2D.GraphicsPath RoundedPath(Rectangle r, int radius, RoundedCornerStyles corners)
        {
            var p = new System.Drawing.Drawing2D.GraphicsPath();
            int d = Math.Min(radius * 2, Math.Min(r.Width, r.Height));
            if ((corners & RoundedCornerStyles.TopLeft) != 0) p.AddArc(r.X, r.Y, d, d, 180, 90); else p.AddLine(r.X, r.Y, r.X, r.Y);
            if ((corners & RoundedCornerStyles.TopRight) != 0) p.AddArc(r.Right - d, r.Y, d, d, 270, 90); else p.AddLine(r.Right, r.Y, r.Right, r.Y);
            if ((corners & RoundedCornerStyles.BottomRight) != 0) p.AddArc(r.Right - d, r.Bottom - d, d, d, 0, 90); else p.AddLine(r.Right, r.Bottom, r.Right, r.Bottom);
            if ((corners & RoundedCornerStyles.BottomLeft) != 0) p.AddArc(r.X, r.Bottom - d, d, d, 90, 90); else p.AddLine(r.X, r.Bottom, r.X, r.Bottom);
            p.CloseFigure();
            return p;
        }

        /// <summary>Whether the text wraps onto several lines.</summary>
        internal virtual bool Wraps => false;

        internal virtual void DrawContent(Graphics gr, Rectangle r, bool on, bool selected)
        {
            string s = DisplayText;
            if (s.Length == 0) return;
            var inner = Rectangle.Inflate(r, -2, 0);
            using (var fb = new SolidBrush(on ? TextForeColor : Parent?.DisabledForeColor ?? SystemColors.GrayText))
            using (var sf = Painter.Format(TextAlign, Wraps ? StringAlignment.Near : StringAlignment.Center))
            using (var f = IsHeaderStyle ? new Font(TextFont, FontStyle.Bold) : null)
            {
                if (Wraps) sf.FormatFlags &= ~StringFormatFlags.NoWrap;
                gr.DrawString(s, f ?? TextFont, fb, inner, sf);
            }
            if (selected && Editable && Parent != null) DrawCaret(gr, inner, s);
        }

        /// <summary>The text shown in the text area; a header without text shows its label.</summary>
        internal virtual string DisplayText => IsHeaderStyle && Text.Length == 0 ? Label : Text;

        private void DrawCaret(Graphics gr, Rectangle inner, string s)
        {
            int start = Math.Max(0, Math.Min(SelectionStart, s.Length));
            int len = Math.Max(0, Math.Min(SelectionLength, s.Length - start));
            float x0 = inner.Left + Measure(gr, s.Substring(0, start));
            if (TextAlign != HorizontalAlignment.Left)
            {
                float w = Measure(gr, s);
                x0 += TextAlign == HorizontalAlignment.Center ? (inner.Width - w) / 2 : inner.Width - w;
            }
            if (len > 0)
            {
                float x1 = x0 + Measure(gr, s.Substring(start, len));
                using (var b = new SolidBrush(Color.FromArgb(90, SystemColors.Highlight)))
                    gr.FillRectangle(b, x0, inner.Top + 2, x1 - x0, inner.Height - 4);
            }
            else
                gr.DrawLine(Pens.Black, x0, inner.Top + 3, x0, inner.Bottom - 3);
        }

        private float Measure(Graphics gr, string s)
        {
            if (s.Length == 0) return 0;
            using (var sf = new StringFormat(StringFormat.GenericTypographic) { FormatFlags = StringFormatFlags.MeasureTrailingSpaces })
                return gr.MeasureString(s, TextFont, 10000, sf).Width;
        }

        internal void DrawBorder(Graphics gr, Rectangle r, bool selected)
        {
            Color c = selected ? SystemColors.Highlight : SystemColors.ControlDark;
            var rr = new Rectangle(r.X, r.Y, r.Width - 1, r.Height - 1);
            switch (ItemBorder)
            {
                case ItemBorder.Flat:
                    using (var p = new Pen(c)) gr.DrawRectangle(p, rr);
                    break;
                case ItemBorder.Raised:
                    ControlPaint.DrawBorder3D(gr, r, selected ? Border3DStyle.SunkenOuter : Border3DStyle.RaisedInner);
                    break;
                case ItemBorder.Underline:
                case ItemBorder.BottomLineWidth2:
                    using (var p = new Pen(c, ItemBorder == ItemBorder.BottomLineWidth2 ? 2 : 1)) gr.DrawLine(p, rr.Left, rr.Bottom, rr.Right, rr.Bottom);
                    break;
                case ItemBorder.DisabledItemLine:
                    if (!Enabled) using (var p = new Pen(c)) gr.DrawLine(p, rr.Left, rr.Bottom, rr.Right, rr.Bottom);
                    break;
                default:
                    if (selected && Selectable) using (var p = new Pen(c)) gr.DrawRectangle(p, rr);
                    break;
            }
        }

        internal void PaintItem(Graphics gr, Rectangle bounds)
        {
            Rectangle lb, tb;
            Parent.SplitBounds(this, bounds, out lb, out tb);
            if (IsHeaderStyle && lb.Width > 0) { tb = bounds; lb = Rectangle.Empty; }
            if (lb.Width > 0) DrawItemLabelArea(gr, lb);
            DrawItemTextArea(gr, ref tb);
        }
    }

    /// <summary>A text field edited in place.</summary>
    public class ItemTextBox : Item
    {
        public static bool ItemRuntimeAutoScale { get; set; } = true;
        public ItemTextBox() { }
        public int MaxLength { get; set; } = 32767;
        public bool MultiLine { get; set; }
        public bool WordWrap { get; set; } = true;
        internal override bool Wraps => MultiLine && WordWrap;
        internal override bool Selectable => true;
        internal override bool Editable => !ReadOnly;
        internal override bool AcceptChar(char c) => Text.Length - SelectionLength < MaxLength;
    }

    /// <summary>A multi-line text field (edited like a text field).</summary>
    public class ItemMultiline : ItemTextBox
    {
        public static new bool ItemRuntimeAutoScale { get; set; } = true;
    }

    /// <summary>A numeric field edited in place, with optional -/+ buttons.</summary>
    public class ItemNumeric : Item
    {
        public static bool ItemRuntimeAutoScale { get; set; } = true;
        private object _value;

        public ItemNumeric() { TextAlign = HorizontalAlignment.Right; ShowValue(); }
        public decimal Maximum { get; set; } = 100;
        public decimal Minimum { get; set; }
        public decimal Increment { get; set; } = 1;
        private int _decimalPlaces;
        private string _displayFormat = "", _noneText = "";
        private bool _allowNone;
        public int DecimalPlaces { get => _decimalPlaces; set { _decimalPlaces = value; ShowValue(); } }
        public string DisplayFormat { get => _displayFormat; set { _displayFormat = value ?? ""; ShowValue(); } }
        public string NoneText { get => _noneText; set { _noneText = value ?? ""; ShowValue(); } }
        /// <summary>Whether the field may be empty (Value Nothing, NoneText shown); otherwise it holds 0 at least.</summary>
        public bool AllowNoneValue { get => _allowNone; set { _allowNone = value; ShowValue(); } }

        private object Current => _value ?? (_allowNone ? null : (object)0m);
        private void ShowValue() => base.Text = Format(Current);
        /// <summary>Whether a value is kept within Minimum..Maximum (off unless a form turns it on, as the
        /// screens' designer code does).</summary>
        public bool AutoCorrectValue { get; set; }
        public bool AutoUpdateValue { get; set; } = true;
        public bool ShowArrows { get; set; } = true;
        public int UpDownWidth { get; set; } = 16;
        public int MaxLength { get; set; } = 32767;
        public Renvaren.Controls.NumericUpDown.UpDownAlignment UpDownAlign { get; set; } = Renvaren.Controls.NumericUpDown.UpDownAlignment.Right;

        /// <summary>The number, or Nothing when the field is empty and AllowNoneValue is set.</summary>
        public override object Value
        {
            get => Current;
            set
            {
                object nv = Parse(value);
                if (Equals(nv, _value) && base.Text == Format(nv)) return;
                _value = nv;
                base.Text = Format(nv);
            }
        }

        public decimal NumericValue { get => Current is decimal d ? d : 0m; set => Value = value; }

        /// <summary>Shows text being typed, before it is taken as the value.</summary>
        internal void SetRawText(string s) => base.Text = s;

        public override string Text
        {
            get => base.Text;
            set { Value = value; }
        }

        private object Parse(object value)
        {
            if (value == null || value is DBNull) return AllowNoneValue ? null : (object)Clamp(0m);
            string s = value as string;
            if (s != null)
            {
                s = s.Trim();
                if (s.Length == 0 || s == NoneText) return AllowNoneValue ? null : (object)Clamp(0m);
                decimal d;
                if (decimal.TryParse(s, NumberStyles.Float, CultureInfo.CurrentCulture, out d)) return Clamp(d);
                if (decimal.TryParse(s, NumberStyles.Float, CultureInfo.InvariantCulture, out d)) return Clamp(d);
                return _value;
            }
            try { return Clamp(Convert.ToDecimal(value, CultureInfo.CurrentCulture)); }
            catch (Exception) { return _value; }
        }

        private decimal Clamp(decimal d)
        {
            if (!AutoCorrectValue || Maximum < Minimum) return d;
            if (Maximum != 0 || Minimum != 0)
            {
                if (d > Maximum) d = Maximum;
                if (d < Minimum) d = Minimum;
            }
            return d;
        }

        private string Format(object v)
        {
            if (!(v is decimal d)) return NoneText ?? "";
            if (!string.IsNullOrEmpty(DisplayFormat))
            {
                try { return d.ToString(DisplayFormat, CultureInfo.CurrentCulture); } catch (FormatException) { }
            }
            return d.ToString("F" + Math.Max(0, DecimalPlaces), CultureInfo.CurrentCulture);
        }

        internal override bool Selectable => true;
        internal override bool Editable => !ReadOnly;
        internal override bool AcceptChar(char c)
        {
            string sep = CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator;
            return char.IsDigit(c) || c == '-' || c == '+' || sep.IndexOf(c) >= 0 || c == '.' || c == ',';
        }

        internal override void CommitText(string text)
        {
            object old = _value;
            Value = text;
            if (!Equals(old, _value)) OnChanged(this, new ItemEventArgs(this));
            else ShowValue();
        }

        internal Rectangle MinusBounds(Rectangle tb) => ArrowsShown ? new Rectangle(UpDownAlign == Renvaren.Controls.NumericUpDown.UpDownAlignment.Right ? tb.Right - 2 * UpDownWidth : tb.Left, tb.Top, UpDownWidth, tb.Height) : Rectangle.Empty;
        // Right: - + at the right; Left: - + at the left; LeftRight: - at the left, + at the right.
        internal Rectangle PlusBounds(Rectangle tb) => ArrowsShown ? new Rectangle(UpDownAlign == Renvaren.Controls.NumericUpDown.UpDownAlignment.Left ? tb.Left + UpDownWidth : tb.Right - UpDownWidth, tb.Top, UpDownWidth, tb.Height) : Rectangle.Empty;
        private bool ArrowsShown => ShowArrows && Increment != 0 && UpDownAlign != Renvaren.Controls.NumericUpDown.UpDownAlignment.NoSpinner && !ReadOnly;

        internal void Step(int sign)
        {
            decimal d = (_value is decimal v ? v : 0m) + sign * Increment;
            CommitText(d.ToString(CultureInfo.CurrentCulture));
        }

        internal override void HandleClick(Point p, Rectangle tb)
        {
            if (MinusBounds(tb).Contains(p)) Step(-1);
            else if (PlusBounds(tb).Contains(p)) Step(1);
            else base.HandleClick(p, tb);
        }

        internal override void DrawContent(Graphics gr, Rectangle r, bool on, bool selected)
        {
            Rectangle m = MinusBounds(r), pl = PlusBounds(r);
            if (!m.IsEmpty)
            {
                ControlPaint.DrawButton(gr, m, ButtonState.Flat);
                ControlPaint.DrawButton(gr, pl, ButtonState.Flat);
                using (var sf = Painter.Format(ContentAlignment.MiddleCenter))
                {
                    gr.DrawString("-", TextFont, SystemBrushes.ControlText, m, sf);
                    gr.DrawString("+", TextFont, SystemBrushes.ControlText, pl, sf);
                }
                int l = UpDownAlign == Renvaren.Controls.NumericUpDown.UpDownAlignment.Left ? pl.Right : r.Left;
                int rt = UpDownAlign == Renvaren.Controls.NumericUpDown.UpDownAlignment.Right ? m.Left : (UpDownAlign == Renvaren.Controls.NumericUpDown.UpDownAlignment.Left ? r.Right : m.Left);
                r = Rectangle.FromLTRB(l, r.Top, Math.Max(l, rt), r.Bottom);
            }
            base.DrawContent(gr, r, on, selected);
        }
    }

    /// <summary>A clickable text (optionally drawn as a button) that raises Clicked.</summary>
    public class ItemLink : Item
    {
        public static bool ItemRuntimeAutoScale { get; set; } = true;
        /// <summary>Width of the link arrow drawn at the right; 0 draws none.</summary>
        public static int LinkWidth { get; set; } = 10;
        public ItemLink() { TextForeColor = Color.Blue; }
        public bool ButtonLike { get; set; }
        internal override bool Selectable => true;

        internal override void DrawContent(Graphics gr, Rectangle r, bool on, bool selected)
        {
            if (ButtonLike)
                ControlPaint.DrawButton(gr, r, selected ? ButtonState.Pushed : (on ? ButtonState.Normal : ButtonState.Inactive));
            var font = ButtonLike ? TextFont : new Font(TextFont, TextFont.Style | FontStyle.Underline);
            try
            {
                using (var fb = new SolidBrush(on ? TextForeColor : Parent?.DisabledForeColor ?? SystemColors.GrayText))
                using (var sf = Painter.Format(ButtonLike ? HorizontalAlignment.Center : TextAlign, StringAlignment.Center))
                    gr.DrawString(Text, font, fb, Rectangle.Inflate(r, -2 - (ButtonLike ? 0 : LinkWidth / 2), 0), sf);
                if (!ButtonLike && LinkWidth > 0)
                {
                    int cy = r.Top + r.Height / 2, x = r.Right - LinkWidth;
                    using (var p = new Pen(on ? TextForeColor : SystemColors.GrayText))
                    { gr.DrawLine(p, x, cy - 3, x + 3, cy); gr.DrawLine(p, x + 3, cy, x, cy + 3); }
                }
            }
            finally { if (!ButtonLike) font.Dispose(); }
        }

        internal override bool HandleKey(Keys key)
        {
            if (key != Keys.Enter && key != Keys.Space) return false;
            OnClicked(this, new ItemEventArgs(this));
            return true;
        }
    }

    /// <summary>A button item (same behaviour as a button-like link).</summary>
    public class ItemCommandButton : ItemLink
    {
        public static new bool ItemRuntimeAutoScale { get; set; } = true;
        public ItemCommandButton() { ButtonLike = true; TextForeColor = SystemColors.ControlText; }
    }

    /// <summary>A date field (text edited in place).</summary>
    public class ItemDatePicker : ItemTextBox
    {
        public static new bool ItemRuntimeAutoScale { get; set; } = true;
    }

    /// <summary>A time field (text edited in place).</summary>
    public class ItemTimePicker : ItemTextBox
    {
        public static new bool ItemRuntimeAutoScale { get; set; } = true;
    }

    /// <summary>A combo item: shows the selected entry, drops a list down to choose another.</summary>
    public class ItemComboBox : Item
    {
        public static bool ItemRuntimeAutoScale { get; set; } = true;
        private int _selectedIndex = -1;
        private bool _droppedDown;

        private readonly List<object> _items = new List<object>();

        /// <summary>The entries (a copy; Add and Clear change them).</summary>
        public object[] Items
        {
            get => _items.ToArray();
            set { _items.Clear(); if (value != null) _items.AddRange(value); _selectedIndex = -1; base.Text = ""; ApplyRequestedIndex(); Invalidate(); }
        }

        /// <summary>
        /// An index set before its entry exists (the designer sets SelectedIndex before StringData);
        /// it is taken as soon as the entry is there.
        /// </summary>
        private int _requestedIndex = -1;

        private void ApplyRequestedIndex()
        {
            if (_requestedIndex < 0 || _requestedIndex >= _items.Count) return;
            _selectedIndex = _requestedIndex;
            _requestedIndex = -1;
            base.Text = Convert.ToString(_items[_selectedIndex], CultureInfo.CurrentCulture);
        }
        /// <summary>Name of a data source that fills the entries (none when Nothing).</summary>
        public string DataSourceName { get; set; }
        public RenvarenComboBoxStyle DropDownStyle { get; set; } = RenvarenComboBoxStyle.DropDownList;

        /// <summary>The entries as strings (the designer sets them this way).</summary>
        public string[] StringData
        {
            get { var a = new string[_items.Count]; for (int i = 0; i < a.Length; i++) a[i] = Convert.ToString(_items[i], CultureInfo.CurrentCulture); return a; }
            set { Items = value; }
        }

        public void Add(object item) { _items.Add(item); ApplyRequestedIndex(); Invalidate(); }
        /// <summary>Removes all entries; the selection is gone without a Changed event.</summary>
        public void Clear() { _items.Clear(); _selectedIndex = -1; _requestedIndex = -1; base.Text = ""; Invalidate(); }
        internal List<object> ItemList => _items;

        public int SelectedIndex
        {
            get => _selectedIndex;
            set
            {
                if (value >= _items.Count) { _requestedIndex = value; return; }
                _requestedIndex = -1;
                if (value < -1) value = -1;
                if (_selectedIndex == value) return;
                _selectedIndex = value;
                base.Text = value >= 0 ? Convert.ToString(_items[value], CultureInfo.CurrentCulture) : "";
                OnChanged(this, new ItemEventArgs(this));
            }
        }

        public object SelectedItem
        {
            get => _selectedIndex >= 0 && _selectedIndex < _items.Count ? _items[_selectedIndex] : null;
            set => SelectedIndex = value == null ? -1 : _items.IndexOf(value);
        }

        /// <summary>Setting the text selects the matching entry.</summary>
        public override string Text
        {
            get => base.Text;
            set
            {
                int i = _items.FindIndex(o => string.Equals(Convert.ToString(o, CultureInfo.CurrentCulture), value, StringComparison.Ordinal));
                if (i >= 0) SelectedIndex = i;
                else if (DropDownStyle == RenvarenComboBoxStyle.DropDown) { _selectedIndex = -1; base.Text = value; }
            }
        }

        public override object Value { get => SelectedItem; set => SelectedItem = value; }

        public bool DroppedDown
        {
            get => _droppedDown;
            set
            {
                if (_droppedDown == value) return;
                _droppedDown = value;
                Parent?.ShowComboList(this, value);
            }
        }

        internal void SetDroppedDownState(bool value) => _droppedDown = value;
        internal void SetRawText(string s) { _selectedIndex = -1; base.Text = s; }

        internal override bool Selectable => true;
        internal override bool Editable => DropDownStyle == RenvarenComboBoxStyle.DropDown && !ReadOnly;

        internal override void CommitText(string text) { Text = text; }

        internal override void HandleClick(Point p, Rectangle tb)
        {
            if (Enabled && !ReadOnly) DroppedDown = !DroppedDown;
            base.HandleClick(p, tb);
        }

        internal override void DrawContent(Graphics gr, Rectangle r, bool on, bool selected)
        {
            int w = Math.Min(16, r.Width / 3);
            var btn = new Rectangle(r.Right - w, r.Top, w, r.Height);
            Image img = DetailView.sImages.Length > 16 ? DetailView.sImages[16] : null;
            if (img != null)
                gr.DrawImage(img, Painter.ImageRect(img, Rectangle.Inflate(btn, -2, -2), ContentAlignment.MiddleCenter, true, Size.Empty));
            else
            {
                int cx = btn.Left + btn.Width / 2, cy = btn.Top + btn.Height / 2;
                gr.FillPolygon(on ? SystemBrushes.ControlText : SystemBrushes.GrayText, new[] { new Point(cx - 4, cy - 2), new Point(cx + 4, cy - 2), new Point(cx, cy + 2) });
            }
            base.DrawContent(gr, new Rectangle(r.X, r.Y, r.Width - w, r.Height), on, selected);
        }

        internal override bool HandleKey(Keys key)
        {
            if (key == Keys.Left && SelectedIndex > 0) { SelectedIndex--; return true; }
            if (key == Keys.Right && SelectedIndex < _items.Count - 1) { SelectedIndex++; return true; }
            return false;
        }
    }

    /// <summary>A check box item: a click or Parent's toggle flips Checked and raises Changed.</summary>
    public class ItemCheckBox : Item
    {
        private CheckState _state = CheckState.Unchecked;

        public bool ThreeState { get; set; }
        public bool FitToHeight { get; set; }
        public bool Checked
        {
            get => _state != CheckState.Unchecked;
            set => CheckState = value ? CheckState.Checked : CheckState.Unchecked;
        }
        internal CheckState CheckState
        {
            get => _state;
            set { if (_state == value) return; _state = value; OnChanged(this, new ItemEventArgs(this)); Invalidate(); }
        }
        public override object Value { get => Checked; set => Checked = Convert.ToBoolean(value, CultureInfo.InvariantCulture); }

        internal override bool Selectable => true;

        internal void Toggle()
        {
            if (ThreeState)
                CheckState = _state == CheckState.Unchecked ? CheckState.Checked : _state == CheckState.Checked ? CheckState.Indeterminate : CheckState.Unchecked;
            else Checked = !Checked;
        }

        internal override void HandleClick(Point p, Rectangle tb)
        {
            if (Enabled && !ReadOnly) Toggle();
            base.HandleClick(p, tb);
        }

        internal override void DrawContent(Graphics gr, Rectangle r, bool on, bool selected)
        {
            int s = FitToHeight ? Math.Max(8, r.Height - 4) : Math.Min(13, Math.Max(8, r.Height - 4));
            var box = new Rectangle(r.X + 2, r.Y + (r.Height - s) / 2, s, s);
            ButtonState st = (_state == CheckState.Checked ? ButtonState.Checked : ButtonState.Normal) | (on ? 0 : ButtonState.Inactive) | ButtonState.Flat;
            ControlPaint.DrawCheckBox(gr, box, st);
            if (_state == CheckState.Indeterminate) using (var b = new SolidBrush(SystemColors.GrayText)) gr.FillRectangle(b, Rectangle.Inflate(box, -3, -3));
            if (Text.Length > 0) base.DrawContent(gr, Rectangle.FromLTRB(box.Right + 3, r.Top, Math.Max(box.Right + 3, r.Right), r.Bottom), on, false);
        }
    }

    /// <summary>Starts a new page; its text is the page's title.</summary>
    public class ItemPageBreak : Item
    {
        public ItemPageBreak() { Height = 0; LabelWidth = 0; }
    }
}
