// Stands in for the Renvaren toolkit (Renvaren.Controls.OutlookControls): the ImageButton, a button that
// draws a gradient, an image and a text, shows focus and pressed states, can toggle, and raises Click.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Renvaren.Controls.OutlookControls
{
    /// <summary>Position of an image or a text inside a control (3×3 grid, row by row).</summary>
    public enum Alignment
    {
        TopLeft = 0,
        TopCenter = 1, TOPCENTER = 1,
        TopRight = 2, TopRightPadding = 2,
        MiddleLeft = 3, CenterLeft = 3, LeftCenter = 3, Left = 3, Near = 3, VCenterHLeft = 3,
        MiddleCenter = 4, Center = 4, VCenterHCenter = 4, ContentAlignment = 4,
        MiddleRight = 5, CenterRight = 5, RightCenter = 5, Right = 5, Far = 5, VCenterHRight = 5,
        BottomLeft = 6,
        BottomCenter = 7,
        BottomRight = 8,
    }

    /// <summary>Direction of a gradient (see Renvaren.Controls.Painter.Fill for the codes).</summary>
    public enum FillDirection
    {
        Horizontal = 0, LeftRight = 0, LeftToRight = 0, LtoR = 0, Right = 0, ToRight = 0, WestToEast = 0, Global = 0,
        Vertical = 1, TopBottom = 1, TopToBottom = 1, TopDown = 1, ToBottom = 1, ToDown = 1, Down = 1, Downward = 1, Bottom = 1,
        DialogGradient = 1, Up = 1, Upward = 1,
        RightToLeft = 2, RtoL = 2, ToLeft = 2, LeftToRightInverted = 2,
        BottomToTop = 3, BottomTop = 3, SouthToNorth = 3, ToTop = 3,
        ForwardDiagonal = 4, Diagonal = 4, Diagonal_top_left_to_bottom_right = 4, DiagonalRight = 4, DownwardDiagonal = 4, ToBottomRight = 4,
        BackwardDiagonal = 5, ToTopRight = 5, ToUpLeft = 5,
        HorizontalCenter = 6, HorizontalMiddle = 6,
        VerticalCenter = 7, VerticalMiddle = 7,
    }

    /// <summary>A gradient in two parts: start→middle over the first part, middle→end over the rest.</summary>
    [TypeConverter(typeof(ExpandableObjectConverter))]
    public class GradientColor
    {
        public GradientColor() : this(Color.Transparent, Color.Transparent, Color.Transparent, Color.Transparent, 50, 50, FillDirection.Vertical) { }
        public GradientColor(Color startColor, Color endColor, FillDirection fillDirection)
            : this(startColor, endColor, endColor, endColor, 100, 0, fillDirection) { }
        public GradientColor(Color startColor, Color middleColor1, Color middleColor2, Color endColor, float distance1, float distance2, FillDirection fillDirection)
        {
            StartColor = startColor; MiddleColor1 = middleColor1; MiddleColor2 = middleColor2; EndColor = endColor;
            Distance1 = distance1; FillDirection = fillDirection;
        }
        public Color StartColor { get; set; }
        public Color MiddleColor1 { get; set; }
        public Color MiddleColor2 { get; set; }
        public Color EndColor { get; set; }
        public float Distance1 { get; set; }
        public FillDirection FillDirection { get; set; }
        public bool CanDraw => StartColor.A != 0 || MiddleColor1.A != 0 || MiddleColor2.A != 0 || EndColor.A != 0;
        internal void DrawGradient(Graphics g, Rectangle r) => Painter.Fill(g, r, StartColor, MiddleColor1, MiddleColor2, EndColor, Distance1, (int)FillDirection);
    }

    internal static class Align
    {
        internal static ContentAlignment ToContent(Alignment a)
        {
            int v = Math.Max(0, Math.Min(8, (int)a));
            return (ContentAlignment)(1 << ((v / 3) * 4 + v % 3));
        }
    }

    [DefaultEvent("Click")]
    public class ImageButton : Control, IButtonControl, ISupportInitialize
    {
        public enum ButtonType { Standard = 0, Button = 0, Basic = 0, Gradient = 1, Vista = 1, GradientText = 2, Special = 2, CheckBox = 3, ToggleOnOff = 3 }

        private bool _pressed, _checked;
        private Image _imageDefault, _imageVga;

        public ImageButton()
        {
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw |
                     ControlStyles.UserPaint | ControlStyles.SupportsTransparentBackColor | ControlStyles.Selectable | ControlStyles.StandardClick, true);
            Size = new Size(75, 23);
        }

        public Image ImageDefault { get => _imageDefault; set { _imageDefault = value; Invalidate(); } }
        /// <summary>The image for VGA (high-dpi) screens; the default image serves when it is missing.</summary>
        public Image ImageVgaDefault { get => _imageVga; set { _imageVga = value; Invalidate(); } }
        public ButtonType ButtonStyle { get; set; } = ButtonType.Gradient;
        /// <summary>Image list whose image ImageIndexDefault is drawn when ImageDefault is not set.</summary>
        public ImageList ImageList { get; set; }
        public int ImageIndexDefault { get; set; } = -1;
        public GradientColor GradientColors { get; set; } = new GradientColor(Color.WhiteSmoke, Color.Gainsboro, Color.Gainsboro, Color.DarkGray, 50, 50, FillDirection.Vertical);
        public GradientColor GradientColorsFocused { get; set; } = new GradientColor();
        public GradientColor GradientColorsPressed { get; set; } = new GradientColor(Color.DarkGray, Color.Gainsboro, Color.Gainsboro, Color.WhiteSmoke, 50, 50, FillDirection.Vertical);
        public RenvarenBorderStyle BorderStyle { get; set; } = RenvarenBorderStyle.FixedSingle;
        public Color BorderColor { get; set; } = Color.Black;
        public Color FocusedBorderColor { get; set; } = Color.Empty;
        public Color PressedBorderColor { get; set; } = Color.Empty;
        public Color FocusedBackColor { get; set; } = Color.Empty;
        public Color PressedBackColor { get; set; } = Color.Empty;
        public Color PressedForeColor { get; set; } = Color.Empty;
        public Color DisabledForeColor { get; set; } = SystemColors.GrayText;
        public int BorderCornerSize { get; set; } = 4;
        public int BorderSize { get; set; } = 1;
        /// <summary>How much the gradient area is inflated inside the border (e.g. -1,-1 leaves one pixel).</summary>
        public Size VistaButtonInflate { get; set; } = new Size(-1, -1);
        public Size MaxStretchImageSize { get; set; } = Size.Empty;
        public bool StretchImage { get; set; }
        public bool AutoTransparent { get; set; }
        public bool WordWrap { get; set; }
        public Alignment ImageAlignment { get; set; } = Alignment.MiddleLeft;
        public Alignment TextAlignment { get; set; } = Alignment.MiddleCenter;
        /// <summary>Fixed text position (used when not empty).</summary>
        public Point TextLocation { get; set; } = Point.Empty;
        /// <summary>Fixed image position (used when not empty).</summary>
        public Point ImageLocation { get; set; } = Point.Empty;
        public DialogResult DialogResult { get; set; } = DialogResult.None;

        public bool Checked
        {
            get => _checked;
            set { if (_checked == value) return; _checked = value; Invalidate(); OnCheckStateChanged(EventArgs.Empty); }
        }

        public event EventHandler CheckStateChanged;
        protected virtual void OnCheckStateChanged(EventArgs e) => CheckStateChanged?.Invoke(this, e);

        public void NotifyDefault(bool value) { }
        public void PerformClick() { if (CanSelect || Enabled) OnClick(EventArgs.Empty); }
        public void BeginInit() { }
        public void EndInit() { Invalidate(); }

        /// <summary>The image drawn: the VGA image on a high-dpi screen when there is one.</summary>
        protected Image CurrentImage
        {
            get
            {
                if (_imageVga != null && ScreenDpi >= 192) return _imageVga;
                if (_imageDefault != null || _imageVga != null) return _imageDefault ?? _imageVga;
                if (ImageList != null && ImageIndexDefault >= 0 && ImageIndexDefault < ImageList.Images.Count) return ImageList.Images[ImageIndexDefault];
                return null;
            }
        }

        private int ScreenDpi
        {
            get { try { using (var g = CreateGraphics()) return (int)g.DpiX; } catch (Exception) { return 96; } }
        }

        protected override void OnClick(EventArgs e)
        {
            if (ButtonStyle == ButtonType.CheckBox) Checked = !Checked;
            base.OnClick(e);
            if (DialogResult != DialogResult.None)
            {
                var f = FindForm();
                if (f != null) f.DialogResult = DialogResult;
            }
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            if (e.Button == MouseButtons.Left) { _pressed = true; if (CanFocus) Focus(); Invalidate(); }
            base.OnMouseDown(e);
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            if (_pressed) { _pressed = false; Invalidate(); }
            base.OnMouseUp(e);
        }

        protected override void OnMouseLeave(EventArgs e) { if (_pressed) { _pressed = false; Invalidate(); } base.OnMouseLeave(e); }
        protected override void OnGotFocus(EventArgs e) { Invalidate(); base.OnGotFocus(e); }
        protected override void OnLostFocus(EventArgs e) { _pressed = false; Invalidate(); base.OnLostFocus(e); }
        protected override void OnEnabledChanged(EventArgs e) { Invalidate(); base.OnEnabledChanged(e); }
        protected override void OnTextChanged(EventArgs e) { Invalidate(); base.OnTextChanged(e); }

        protected override void OnKeyDown(KeyEventArgs e)
        {
            base.OnKeyDown(e);
            if (!e.Handled && e.KeyCode == Keys.Space) { _pressed = true; Invalidate(); }
        }

        protected override void OnKeyUp(KeyEventArgs e)
        {
            base.OnKeyUp(e);
            if (!e.Handled && e.KeyCode == Keys.Space && _pressed) { _pressed = false; Invalidate(); PerformClick(); }
        }

        protected override bool ProcessDialogKey(Keys keyData)
        {
            if (keyData == Keys.Enter && Focused) { PerformClick(); return true; }
            return base.ProcessDialogKey(keyData);
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            var g = e.Graphics;
            var r = ClientRectangle;
            bool pressed = _pressed || _checked;
            bool focused = Focused && !pressed;
            Color back = pressed && !PressedBackColor.IsEmpty ? PressedBackColor : focused && !FocusedBackColor.IsEmpty ? FocusedBackColor : BackColor;
            if (back.A != 0) using (var b = new SolidBrush(back)) g.FillRectangle(b, r);
            GradientColor gc = pressed ? GradientColorsPressed : focused && GradientColorsFocused != null && GradientColorsFocused.CanDraw ? GradientColorsFocused : GradientColors;
            if (ButtonStyle != ButtonType.Standard && gc != null && gc.CanDraw)
                gc.DrawGradient(g, Rectangle.Inflate(r, VistaButtonInflate.Width, VistaButtonInflate.Height));
            DrawContent(g, r, pressed);
            Color bc = pressed && !PressedBorderColor.IsEmpty ? PressedBorderColor : Focused && !FocusedBorderColor.IsEmpty ? FocusedBorderColor : BorderColor;
            for (int i = 0; i < Math.Max(1, BorderSize); i++)
                Painter.Border(g, Rectangle.Inflate(r, -i, -i), BorderStyle, bc);
            base.OnPaint(e);
        }

        /// <summary>Draws the image and the text.</summary>
        protected virtual void DrawContent(Graphics g, Rectangle r, bool pressed)
        {
            var inner = Rectangle.Inflate(r, -3, -2);
            var img = CurrentImage;
            Rectangle ir = Rectangle.Empty;
            if (img != null)
            {
                ir = Painter.ImageRect(img, inner, Align.ToContent(ImageAlignment), StretchImage || img.Width > inner.Width || img.Height > inner.Height, MaxStretchImageSize);
                if (!ImageLocation.IsEmpty) ir.Location = ImageLocation;
                if (Enabled) g.DrawImage(img, ir); else ControlPaint.DrawImageDisabled(g, img, ir.X, ir.Y, Color.Transparent);
            }
            if (string.IsNullOrEmpty(Text)) return;
            var tr = inner;
            if (!ir.IsEmpty && TextLocation.IsEmpty)
            {
                int ia = (int)ImageAlignment % 3;
                if (ia == 0) tr = Rectangle.FromLTRB(ir.Right + 2, inner.Top, inner.Right, inner.Bottom);
                else if (ia == 2) tr = Rectangle.FromLTRB(inner.Left, inner.Top, ir.Left - 2, inner.Bottom);
            }
            if (!TextLocation.IsEmpty) tr = new Rectangle(TextLocation, new Size(Math.Max(1, r.Width - TextLocation.X), Math.Max(1, r.Height - TextLocation.Y)));
            Color fc = !Enabled ? DisabledForeColor : pressed && !PressedForeColor.IsEmpty ? PressedForeColor : ForeColor;
            using (var b = new SolidBrush(fc))
            using (var sf = Painter.Format(Align.ToContent(TextAlignment), WordWrap))
            {
                sf.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.Show;
                g.DrawString(Text, Font, b, tr, sf);
            }
        }
    }
}
