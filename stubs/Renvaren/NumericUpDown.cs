// Stands in for the Renvaren toolkit (Renvaren.Controls.NumericUpDown): a numeric field with - and +
// buttons that keeps its value within Minimum..Maximum, allows an empty value and raises ValueChanged.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;
using System.Windows.Forms;

namespace Renvaren.Controls.NumericUpDown
{
    /// <summary>Where the - and + buttons sit.</summary>
    public enum UpDownAlignment
    {
        Right = 0, AlignRight = 0, BottomRight = 0, Bottom = 0,
        Left = 1, LeftCenter = 1, Bottom_Left = 1,
        NoSpinner = 3,
        LeftRight = 6,
    }

    public enum RenvarenBorderStyle { None = 0, FixedSingle = 1 }

    /// <summary>The - or + button of a NumericUpDown.</summary>
    [ToolboxItem(false)]
    public class UpDownButton : Control
    {
        private readonly string _sign;
        private RenvarenBorderStyle _border = RenvarenBorderStyle.FixedSingle;
        internal UpDownButton(string sign)
        {
            _sign = sign;
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.UserPaint | ControlStyles.ResizeRedraw, true);
            SetStyle(ControlStyles.Selectable, false);
            BackColor = SystemColors.Control;
        }
        public RenvarenBorderStyle BorderStyle { get => _border; set { _border = value; Invalidate(); } }
        protected override void OnPaint(PaintEventArgs e)
        {
            using (var b = new SolidBrush(BackColor)) e.Graphics.FillRectangle(b, ClientRectangle);
            using (var sf = Painter.Format(ContentAlignment.MiddleCenter))
            using (var fb = new SolidBrush(Enabled ? ForeColor : SystemColors.GrayText))
                e.Graphics.DrawString(_sign, Font, fb, ClientRectangle, sf);
            if (_border != RenvarenBorderStyle.None) ControlPaint.DrawBorder(e.Graphics, ClientRectangle, SystemColors.ControlDark, ButtonBorderStyle.Solid);
        }
    }

    [DefaultEvent("ValueChanged")]
    public class NumericUpDown : Control
    {
        private readonly TextBox _box = new TextBox { BorderStyle = System.Windows.Forms.BorderStyle.None };
        private decimal? _value = 0m;
        private UpDownAlignment _align = UpDownAlignment.Right;

        public NumericUpDown()
        {
            MinusButton = new UpDownButton("-");
            PlusButton = new UpDownButton("+");
            MinusButton.Click += (s, e) => Step(-1);
            PlusButton.Click += (s, e) => Step(1);
            _box.Leave += (s, e) => ParseText();
            _box.KeyDown += (s, e) =>
            {
                if (e.KeyCode == Keys.Up) { Step(1); e.Handled = true; }
                else if (e.KeyCode == Keys.Down) { Step(-1); e.Handled = true; }
                else if (e.KeyCode == Keys.Enter) ParseText();
                OnKeyDown(e);
            };
            _box.KeyPress += (s, e) => OnKeyPress(e);
            BackColor = SystemColors.Window;
            Controls.Add(_box);
            Controls.Add(MinusButton);
            Controls.Add(PlusButton);
            Size = new Size(100, 20);
            ShowValue();
        }

        public UpDownButton MinusButton { get; }
        public UpDownButton PlusButton { get; }
        public decimal Minimum { get; set; }
        public decimal Maximum { get; set; } = 100;
        public decimal Increment { get; set; } = 1;
        private const int DecimalPlaces = 0;
        public bool AllowNoneValue { get; set; }
        public string NoneText { get; set; } = "";
        public UpDownAlignment UpDownAlign { get => _align; set { _align = value; LayoutParts(); } }

        /// <summary>The value; Nothing stands for the empty value when AllowNoneValue is set.</summary>
        public object Value
        {
            get => _value;
            set
            {
                decimal? v = null;
                if (value != null && !(value is DBNull) && !(value is string s && s.Trim().Length == 0))
                    v = Convert.ToDecimal(value, CultureInfo.CurrentCulture);
                SetValue(v);
            }
        }

        public event EventHandler ValueChanged;
        protected virtual void OnValueChanged(EventArgs e) => ValueChanged?.Invoke(this, e);

        private void SetValue(decimal? v)
        {
            if (v == null && !AllowNoneValue) v = Minimum > 0 ? Minimum : 0m;
            if (v != null) v = Math.Max(Minimum, Math.Min(Maximum, v.Value));
            bool changed = v != _value;
            _value = v;
            ShowValue();
            if (changed) OnValueChanged(EventArgs.Empty);
        }

        private void ShowValue() => _box.Text = _value == null ? NoneText : _value.Value.ToString("F" + DecimalPlaces, CultureInfo.CurrentCulture);

        private void ParseText()
        {
            string t = _box.Text.Trim();
            if (t.Length == 0 || t == NoneText) { SetValue(null); return; }
            if (decimal.TryParse(t, NumberStyles.Number, CultureInfo.CurrentCulture, out var d)) SetValue(d);
            else ShowValue();
        }

        private void Step(int sign)
        {
            ParseText();
            SetValue((_value ?? 0m) + sign * Increment);
        }

        private void LayoutParts()
        {
            var c = ClientRectangle;
            int w = _align == UpDownAlignment.NoSpinner ? 0 : Math.Min(c.Height, c.Width / 4);
            if (w == 0) MinusButton.Visible = PlusButton.Visible = false;
            switch (_align)
            {
                case UpDownAlignment.Left:
                    MinusButton.Bounds = new Rectangle(0, 0, w, c.Height); PlusButton.Bounds = new Rectangle(w, 0, w, c.Height);
                    _box.Bounds = new Rectangle(2 * w + 2, (c.Height - _box.Height) / 2, Math.Max(1, c.Width - 2 * w - 4), _box.Height); break;
                case UpDownAlignment.LeftRight:
                    MinusButton.Bounds = new Rectangle(0, 0, w, c.Height); PlusButton.Bounds = new Rectangle(c.Width - w, 0, w, c.Height);
                    _box.Bounds = new Rectangle(w + 2, (c.Height - _box.Height) / 2, Math.Max(1, c.Width - 2 * w - 4), _box.Height); break;
                default:
                    MinusButton.Bounds = new Rectangle(c.Width - 2 * w, 0, w, c.Height); PlusButton.Bounds = new Rectangle(c.Width - w, 0, w, c.Height);
                    _box.Bounds = new Rectangle(2, (c.Height - _box.Height) / 2, Math.Max(1, c.Width - 2 * w - 4), _box.Height); break;
            }
        }

        protected override void OnResize(EventArgs e) { base.OnResize(e); LayoutParts(); }
        protected override void OnFontChanged(EventArgs e) { base.OnFontChanged(e); _box.Font = Font; LayoutParts(); }
        protected override void OnGotFocus(EventArgs e) { base.OnGotFocus(e); _box.Focus(); }
        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            ControlPaint.DrawBorder(e.Graphics, ClientRectangle, SystemColors.ControlDark, ButtonBorderStyle.Solid);
        }
    }
}
