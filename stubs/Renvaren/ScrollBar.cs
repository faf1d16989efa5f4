// Stands in for the Renvaren toolkit (Renvaren.Controls.ScrollBar): horizontal and vertical scroll bars
// whose arrow buttons, tracks and thumb are styled by separate components; they draw themselves,
// follow mouse and keys, and raise ValueChanged.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Renvaren.Controls.ScrollBar
{
    public enum FillDirection { Horizontal = 0, Vertical = 1, DiagonalRight = 4 }
    public enum ScrollBarArrowButtonsLayout { None = 0, Frame = 1 }
    public enum ScrollBarTrackClickBehavior { Jump = 0, JumpToPosition = 1 }
    public enum ScrollBarBorderStyle { None = 0, Basic = 1, Raised = 2 }

    [TypeConverter(typeof(ExpandableObjectConverter))]
    public class GradientColor
    {
        public GradientColor() : this(Color.LightGray, Color.Gray, FillDirection.Vertical) { }
        public GradientColor(Color startColor, Color endColor, FillDirection fillDirection) : this(startColor, endColor, endColor, endColor, 100, 0, fillDirection) { }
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
        internal void Draw(Graphics g, Rectangle r) => Painter.Fill(g, r, StartColor, MiddleColor1, MiddleColor2, EndColor, Distance1, (int)FillDirection);
    }

    /// <summary>Look of a scroll bar part.</summary>
    public abstract class ScrollBarPart : Component
    {
        public Color Color { get; set; } = SystemColors.Control;
        public GradientColor GradientColor { get; set; }
        public ScrollBarBorderStyle BorderStyle { get; set; } = ScrollBarBorderStyle.Basic;
        public Color BorderColor { get; set; } = SystemColors.ControlDark;

        internal virtual void Draw(Graphics g, Rectangle r, bool enabled)
        {
            if (r.Width <= 0 || r.Height <= 0) return;
            using (var b = new SolidBrush(Color)) g.FillRectangle(b, r);
            GradientColor?.Draw(g, r);
            if (BorderStyle == ScrollBarBorderStyle.Raised) ControlPaint.DrawBorder3D(g, r, Border3DStyle.Raised);
            else if (BorderStyle == ScrollBarBorderStyle.Basic) ControlPaint.DrawBorder(g, r, BorderColor, ButtonBorderStyle.Solid);
        }
    }

    public class ScrollBarTrack : ScrollBarPart
    {
        public ScrollBarTrack() { Color = SystemColors.ControlLight; BorderStyle = ScrollBarBorderStyle.None; }
    }

    public class ScrollBarButton : ScrollBarPart
    {
        public enum ScrollBarButtonArrowImageLayout { Center = 0, Fit = 1 }
        public Image ArrowImage { get; set; }
        public ScrollBarButtonArrowImageLayout ArrowImageLayout { get; set; }
        public Color ArrowImageTransparentColor { get; set; } = Color.Empty;
        public bool BorderClosed { get; set; } = true;

        /// <summary>Draws the button with its arrow pointing in the given direction (0 left, 1 up, 2 right, 3 down).</summary>
        internal void Draw(Graphics g, Rectangle r, bool enabled, int direction)
        {
            base.Draw(g, r, enabled);
            if (r.Width <= 0 || r.Height <= 0) return;
            if (ArrowImage != null)
            {
                using (var img = (Image)ArrowImage.Clone())
                {
                    img.RotateFlip(direction == 0 ? RotateFlipType.RotateNoneFlipNone : direction == 1 ? RotateFlipType.Rotate90FlipNone : direction == 2 ? RotateFlipType.Rotate180FlipNone : RotateFlipType.Rotate270FlipNone);
                    var ir = Painter.ImageRect(img, Rectangle.Inflate(r, -2, -2), ContentAlignment.MiddleCenter, ArrowImageLayout == ScrollBarButtonArrowImageLayout.Fit, Size.Empty);
                    if (ArrowImageTransparentColor.IsEmpty) g.DrawImage(img, ir);
                    else using (var ia = new System.Drawing.Imaging.ImageAttributes())
                    {
                        ia.SetColorKey(ArrowImageTransparentColor, ArrowImageTransparentColor);
                        g.DrawImage(img, ir, 0, 0, img.Width, img.Height, GraphicsUnit.Pixel, ia);
                    }
                }
                return;
            }
            int cx = r.Left + r.Width / 2, cy = r.Top + r.Height / 2, s = Math.Max(2, Math.Min(r.Width, r.Height) / 4);
            Point[] pts;
            switch (direction)
            {
                case 0: pts = new[] { new Point(cx + s / 2, cy - s), new Point(cx + s / 2, cy + s), new Point(cx - s / 2, cy) }; break;
                case 1: pts = new[] { new Point(cx - s, cy + s / 2), new Point(cx + s, cy + s / 2), new Point(cx, cy - s / 2) }; break;
                case 2: pts = new[] { new Point(cx - s / 2, cy - s), new Point(cx - s / 2, cy + s), new Point(cx + s / 2, cy) }; break;
                default: pts = new[] { new Point(cx - s, cy - s / 2), new Point(cx + s, cy - s / 2), new Point(cx, cy + s / 2) }; break;
            }
            g.FillPolygon(enabled ? SystemBrushes.ControlText : SystemBrushes.GrayText, pts);
        }
    }

    public class ScrollBarThumb : ScrollBarPart
    {
        public enum ScrollBarThumbGripStyle { None = 0, Lines = 1, Bitmap = 2 }
        public ScrollBarThumb() { Color = SystemColors.ControlDark; BorderStyle = ScrollBarBorderStyle.Raised; }
        public Image GripImage { get; set; }
        public Color GripImageTransparentColor { get; set; } = Color.Empty;
        public ScrollBarThumbGripStyle GripStyle { get; set; } = ScrollBarThumbGripStyle.Lines;
        public Color GripColor { get; set; } = SystemColors.ControlDarkDark;

        internal override void Draw(Graphics g, Rectangle r, bool enabled)
        {
            base.Draw(g, r, enabled);
            if (GripStyle == ScrollBarThumbGripStyle.Bitmap && GripImage != null)
            {
                var ir = Painter.ImageRect(GripImage, Rectangle.Inflate(r, -2, -2), ContentAlignment.MiddleCenter, GripImage.Width > r.Width || GripImage.Height > r.Height, Size.Empty);
                if (GripImageTransparentColor.IsEmpty) g.DrawImage(GripImage, ir);
                else using (var ia = new System.Drawing.Imaging.ImageAttributes())
                {
                    ia.SetColorKey(GripImageTransparentColor, GripImageTransparentColor);
                    g.DrawImage(GripImage, ir, 0, 0, GripImage.Width, GripImage.Height, GraphicsUnit.Pixel, ia);
                }
            }
            else if (GripStyle == ScrollBarThumbGripStyle.Lines)
                using (var p = new Pen(GripColor))
                    for (int i = -2; i <= 2; i += 2)
                    {
                        if (r.Width >= r.Height) g.DrawLine(p, r.Left + r.Width / 2 + i, r.Top + 3, r.Left + r.Width / 2 + i, r.Bottom - 4);
                        else g.DrawLine(p, r.Left + 3, r.Top + r.Height / 2 + i, r.Right - 4, r.Top + r.Height / 2 + i);
                    }
        }
    }

    /// <summary>The common part of both scroll bars.</summary>
    [DefaultEvent("ValueChanged")]
    public abstract class ScrollBarBase : Control
    {
        private int _value, _min, _max = 100, _small = 1, _large = 10;
        private int _dragOffset = -1;
        private readonly Timer _repeat = new Timer { Interval = 80 };
        private int _repeatStep;
        private readonly ScrollBarTrack _defaultTrack = new ScrollBarTrack();
        private readonly ScrollBarThumb _defaultThumb = new ScrollBarThumb();
        private readonly ScrollBarButton _defaultButton = new ScrollBarButton();

        protected ScrollBarBase()
        {
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw | ControlStyles.UserPaint | ControlStyles.Selectable, true);
            _repeat.Tick += (s, e) => Value = _value + _repeatStep;
        }

        protected abstract bool Vertical { get; }

        public int Minimum { get => _min; set { _min = value; if (_max < _min) _max = _min; Value = _value; Invalidate(); } }
        public int Maximum { get => _max; set { _max = value; if (_min > _max) _min = _max; Value = _value; Invalidate(); } }
        public int SmallChange { get => _small; set => _small = Math.Max(0, value); }
        public int LargeChange { get => _large; set { _large = Math.Max(0, value); Invalidate(); } }
        public int Value
        {
            get => _value;
            set
            {
                int v = Math.Max(_min, Math.Min(MaxValue, value));
                if (v == _value) return;
                _value = v;
                Invalidate();
                OnValueChanged(EventArgs.Empty);
            }
        }
        private int MaxValue => Math.Max(_min, _max - Math.Max(0, _large - 1));

        public ScrollBarThumb Thumb { get; set; }
        public ScrollBarTrack LowTrack { get; set; }
        public ScrollBarTrack HighTrack { get; set; }
        public ScrollBarArrowButtonsLayout ArrowButtonsLayout { get; set; } = ScrollBarArrowButtonsLayout.None;
        public ScrollBarTrackClickBehavior TrackClickBehavior { get; set; } = ScrollBarTrackClickBehavior.Jump;
        public bool ExtensionVisible { get; set; }

        public event EventHandler ValueChanged;
        protected virtual void OnValueChanged(EventArgs e) => ValueChanged?.Invoke(this, e);

        protected abstract ScrollBarButton LowButton { get; }
        protected abstract ScrollBarButton HighButton { get; }
        protected abstract int LowButtonSize { get; }
        protected abstract int HighButtonSize { get; }
        protected abstract int MinimumThumbSize { get; }

        private int Length => Vertical ? ClientSize.Height : ClientSize.Width;
        private int Breadth => Vertical ? ClientSize.Width : ClientSize.Height;
        private Rectangle Part(int start, int len) => Vertical ? new Rectangle(0, start, Breadth, len) : new Rectangle(start, 0, len, Breadth);
        private int TrackStart => LowButtonSize;
        private int TrackLength => Math.Max(0, Length - LowButtonSize - HighButtonSize);
        private int ThumbLength
        {
            get
            {
                int range = _max - _min + 1;
                int l = range <= 0 ? TrackLength : (int)((long)TrackLength * Math.Max(1, _large) / Math.Max(range, 1));
                return Math.Min(TrackLength, Math.Max(Math.Max(8, MinimumThumbSize), l));
            }
        }
        private int ThumbStart
        {
            get
            {
                int span = MaxValue - _min;
                return TrackStart + (span <= 0 ? 0 : (int)((long)(TrackLength - ThumbLength) * (_value - _min) / span));
            }
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            var g = e.Graphics;
            using (var b = new SolidBrush(BackColor)) g.FillRectangle(b, ClientRectangle);
            int ts = ThumbStart, tl = ThumbLength;
            (LowTrack ?? _defaultTrack).Draw(g, Part(TrackStart, ts - TrackStart), Enabled);
            (HighTrack ?? _defaultTrack).Draw(g, Part(ts + tl, TrackStart + TrackLength - ts - tl), Enabled);
            (Thumb ?? _defaultThumb).Draw(g, Part(ts, tl), Enabled);
            (LowButton ?? _defaultButton).Draw(g, Part(0, LowButtonSize), Enabled, Vertical ? 1 : 0);
            (HighButton ?? _defaultButton).Draw(g, Part(Length - HighButtonSize, HighButtonSize), Enabled, Vertical ? 3 : 2);
            if (Focused) ControlPaint.DrawFocusRectangle(g, Rectangle.Inflate(ClientRectangle, -1, -1));
            base.OnPaint(e);
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            if (e.Button != MouseButtons.Left || !Enabled) return;
            if (CanFocus) Focus();
            int p = Vertical ? e.Y : e.X;
            if (p < LowButtonSize) StartRepeat(-_small);
            else if (p >= Length - HighButtonSize) StartRepeat(_small);
            else if (p >= ThumbStart && p < ThumbStart + ThumbLength) _dragOffset = p - ThumbStart;
            else if (TrackClickBehavior == ScrollBarTrackClickBehavior.JumpToPosition) { _dragOffset = ThumbLength / 2; MoveThumbTo(p); }
            else StartRepeat(p < ThumbStart ? -_large : _large);
        }

        private void StartRepeat(int step) { _repeatStep = step; Value = _value + step; _repeat.Start(); }

        private void MoveThumbTo(int p)
        {
            int span = TrackLength - ThumbLength;
            if (span <= 0) return;
            Value = _min + (int)((long)(MaxValue - _min) * (p - _dragOffset - TrackStart) / span);
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);
            if (_dragOffset >= 0) MoveThumbTo(Vertical ? e.Y : e.X);
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            _repeat.Stop();
            _dragOffset = -1;
            base.OnMouseUp(e);
        }

        protected override bool IsInputKey(Keys keyData)
        {
            var k = keyData & Keys.KeyCode;
            return k == Keys.Left || k == Keys.Right || k == Keys.Up || k == Keys.Down || base.IsInputKey(keyData);
        }

        protected override void OnKeyDown(KeyEventArgs e)
        {
            base.OnKeyDown(e);
            if (e.Handled) return;
            switch (e.KeyCode)
            {
                case Keys.Left: case Keys.Up: Value = _value - _small; e.Handled = true; break;
                case Keys.Right: case Keys.Down: Value = _value + _small; e.Handled = true; break;
                case Keys.PageUp: Value = _value - _large; e.Handled = true; break;
                case Keys.PageDown: Value = _value + _large; e.Handled = true; break;
                case Keys.Home: Value = _min; e.Handled = true; break;
                case Keys.End: Value = _max; e.Handled = true; break;
            }
        }

        protected override void OnGotFocus(EventArgs e) { Invalidate(); base.OnGotFocus(e); }
        protected override void OnLostFocus(EventArgs e) { Invalidate(); base.OnLostFocus(e); }
        protected override void Dispose(bool disposing) { if (disposing) _repeat.Dispose(); base.Dispose(disposing); }
    }

    public class HScrollBar : ScrollBarBase
    {
        public HScrollBar() { Size = new Size(100, 16); }
        protected override bool Vertical => false;
        public ScrollBarButton LeftButton { get; set; }
        public ScrollBarButton RightButton { get; set; }
        public int LeftButtonWidth { get; set; } = 16;
        public int RightButtonWidth { get; set; } = 16;
        public int MinimumThumbWidth { get; set; } = 8;
        public int ExtensionHeight { get; set; }
        protected override ScrollBarButton LowButton => LeftButton;
        protected override ScrollBarButton HighButton => RightButton;
        protected override int LowButtonSize => LeftButtonWidth;
        protected override int HighButtonSize => RightButtonWidth;
        protected override int MinimumThumbSize => MinimumThumbWidth;
    }

    public class VScrollBar : ScrollBarBase
    {
        public VScrollBar() { Size = new Size(16, 100); }
        protected override bool Vertical => true;
        public ScrollBarButton UpButton { get; set; }
        public ScrollBarButton DownButton { get; set; }
        public int UpButtonHeight { get; set; } = 16;
        public int DownButtonHeight { get; set; } = 16;
        public int MinimumThumbHeight { get; set; } = 8;
        public int ExtensionWidth { get; set; }
        protected override ScrollBarButton LowButton => UpButton;
        protected override ScrollBarButton HighButton => DownButton;
        protected override int LowButtonSize => UpButtonHeight;
        protected override int HighButtonSize => DownButtonHeight;
        protected override int MinimumThumbSize => MinimumThumbHeight;
    }
}
