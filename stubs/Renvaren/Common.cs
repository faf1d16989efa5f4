// Stands in for the Renvaren toolkit (Renvaren.Controls root types): RenvarenBorderStyle, ImageListEx
// and the gradient painting that every control of this stand-in shares.
using System;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;

namespace Renvaren.Controls
{
    /// <summary>Border of a control. Several spellings name the same border.</summary>
    public enum RenvarenBorderStyle
    {
        None = 0,
        FixedSingle = 1, Single = 1, SingleFixed = 1, Solid = 1, Simple = 1, SingleColor = 1, Classic = 1, Custom = 1,
        Flat = 2, BorderFlat = 2, Flat_Border = 2, FlatStyle = 2, FlatInstant = 2, FlatPopup = 2, NativeStyle = 2, Thin3D = 2, Flat3D = 2,
        FixedWhite = 3,
        RaisedInner = 4, Etched = 4, ThickRaisedLine = 4,
        Rounded = 5, RoundedCorner = 5, RoundedCorners = 5, RoundededFlate = 5, RoundRect = 5, ThinRounded = 5,
        Dot = 6,
        Underline = 7,
    }

    /// <summary>
    /// An image list that keeps its images at their own size (unlike ImageList, changing ImageSize
    /// does not drop them); ImageSize is scaled from AutoScaleDimensions to the screen's dpi at EndInit.
    /// </summary>
    public class ImageListEx : Component, ISupportInitialize
    {
        private Size _imageSize = new Size(16, 16);

        public ImageListEx() { }
        public ImageListEx(IContainer container) : this() { container?.Add(this); }

        public Collection<Image> Images { get; } = new Collection<Image>();
        /// <summary>The size the images are drawn at.</summary>
        public Size ImageSize { get => _imageSize; set => _imageSize = value; }
        /// <summary>The dpi the ImageSize was designed for.</summary>
        public SizeF AutoScaleDimensions { get; set; } = SizeF.Empty;

        public void BeginInit() { }

        public void EndInit()
        {
            if (AutoScaleDimensions.Width <= 0 || AutoScaleDimensions.Height <= 0) return;
            float dx = 96f, dy = 96f;
            try { using (var g = Graphics.FromHwnd(IntPtr.Zero)) { dx = g.DpiX; dy = g.DpiY; } } catch (Exception) { }
            _imageSize = new Size((int)Math.Round(_imageSize.Width * dx / AutoScaleDimensions.Width), (int)Math.Round(_imageSize.Height * dy / AutoScaleDimensions.Height));
        }
    }

    /// <summary>Painting shared by the stand-in's controls.</summary>
    internal static class Painter
    {
        /// <summary>
        /// Fills a rectangle with up to two gradient parts: start→middle1 over the first
        /// <paramref name="split"/> percent, middle2→end over the rest. Direction codes: 0 left→right,
        /// 1 top→bottom, 2 right→left, 3 bottom→top, 4 forward diagonal, 5 backward diagonal,
        /// 6 horizontal mirrored at the centre, 7 vertical mirrored at the centre.
        /// </summary>
        internal static void Fill(Graphics g, Rectangle r, Color c1, Color c2, Color c3, Color c4, float split, int direction)
        {
            if (r.Width <= 0 || r.Height <= 0) return;
            bool vertical = direction == 1 || direction == 3 || direction == 7;
            bool reverse = direction == 2 || direction == 3;
            if (direction == 6 || direction == 7) { c3 = c2; c4 = c1; split = 50; }
            if (reverse) { var t = c1; c1 = c4; c4 = t; t = c2; c2 = c3; c3 = t; split = 100 - split; }
            if (direction == 4 || direction == 5)
            {
                using (var b = new LinearGradientBrush(r, c1, c4, direction == 4 ? LinearGradientMode.ForwardDiagonal : LinearGradientMode.BackwardDiagonal))
                    g.FillRectangle(b, r);
                return;
            }
            if (split <= 0 || split >= 100 || (c2 == c3 && c1 == c2) )
            {
                FillPart(g, r, c1, c4, vertical);
                return;
            }
            int len = vertical ? r.Height : r.Width;
            int first = (int)Math.Round(len * split / 100f);
            Rectangle a = vertical ? new Rectangle(r.X, r.Y, r.Width, first) : new Rectangle(r.X, r.Y, first, r.Height);
            Rectangle b2 = vertical ? new Rectangle(r.X, r.Y + first, r.Width, r.Height - first) : new Rectangle(r.X + first, r.Y, r.Width - first, r.Height);
            FillPart(g, a, c1, c2, vertical);
            FillPart(g, b2, c3, c4, vertical);
        }

        private static void FillPart(Graphics g, Rectangle r, Color from, Color to, bool vertical)
        {
            if (r.Width <= 0 || r.Height <= 0) return;
            if (from == to)
            {
                if (from.A == 0) return;
                using (var sb = new SolidBrush(from)) g.FillRectangle(sb, r);
                return;
            }
            // The brush rectangle is one pixel larger, so that GDI+ does not wrap the first colour
            // around to the last row.
            var br = vertical ? new Rectangle(r.X, r.Y - 1, r.Width, r.Height + 2) : new Rectangle(r.X - 1, r.Y, r.Width + 2, r.Height);
            using (var lb = new LinearGradientBrush(br, from, to, vertical ? LinearGradientMode.Vertical : LinearGradientMode.Horizontal))
                g.FillRectangle(lb, r);
        }

        internal static void Border(Graphics g, Rectangle r, RenvarenBorderStyle style, Color color)
        {
            if (style == RenvarenBorderStyle.None || r.Width <= 1 || r.Height <= 1) return;
            var rr = new Rectangle(r.X, r.Y, r.Width - 1, r.Height - 1);
            switch (style)
            {
                case RenvarenBorderStyle.FixedWhite:
                    using (var p = new Pen(Color.White)) g.DrawRectangle(p, rr);
                    break;
                case RenvarenBorderStyle.RaisedInner:
                    ControlPaint.DrawBorder3D(g, r, Border3DStyle.RaisedInner);
                    break;
                case RenvarenBorderStyle.Rounded:
                    using (var p = new Pen(color))
                    using (var path = RoundRect(rr, 4)) g.DrawPath(p, path);
                    break;
                case RenvarenBorderStyle.Dot:
                    using (var p = new Pen(color) { DashStyle = DashStyle.Dot }) g.DrawRectangle(p, rr);
                    break;
                case RenvarenBorderStyle.Underline:
                    using (var p = new Pen(color)) g.DrawLine(p, rr.Left, rr.Bottom, rr.Right, rr.Bottom);
                    break;
                default:
                    using (var p = new Pen(color)) g.DrawRectangle(p, rr);
                    break;
            }
        }

        internal static GraphicsPath RoundRect(Rectangle r, int radius)
        {
            var path = new GraphicsPath();
            int d = Math.Max(1, Math.Min(radius * 2, Math.Min(r.Width, r.Height)));
            path.AddArc(r.X, r.Y, d, d, 180, 90);
            path.AddArc(r.Right - d, r.Y, d, d, 270, 90);
            path.AddArc(r.Right - d, r.Bottom - d, d, d, 0, 90);
            path.AddArc(r.X, r.Bottom - d, d, d, 90, 90);
            path.CloseFigure();
            return path;
        }

        internal static StringFormat Format(ContentAlignment a, bool wrap = false)
        {
            var sf = new StringFormat();
            if (!wrap) sf.FormatFlags |= StringFormatFlags.NoWrap;
            sf.Trimming = StringTrimming.EllipsisCharacter;
            int v = (int)a;
            sf.Alignment = (v & 0x111) != 0 ? StringAlignment.Near : (v & 0x222) != 0 ? StringAlignment.Center : StringAlignment.Far;
            sf.LineAlignment = v <= 4 ? StringAlignment.Near : v <= 0x40 ? StringAlignment.Center : StringAlignment.Far;
            return sf;
        }

        internal static StringFormat Format(HorizontalAlignment h, StringAlignment line)
        {
            var sf = new StringFormat(StringFormatFlags.NoWrap) { Trimming = StringTrimming.EllipsisCharacter, LineAlignment = line };
            sf.Alignment = h == HorizontalAlignment.Left ? StringAlignment.Near : h == HorizontalAlignment.Center ? StringAlignment.Center : StringAlignment.Far;
            return sf;
        }

        /// <summary>Draws an image into a rectangle, keeping its proportions, never larger than max (when max is not empty).</summary>
        internal static Rectangle ImageRect(Image img, Rectangle area, ContentAlignment align, bool stretch, Size max)
        {
            Size s = img.Size;
            if (stretch)
            {
                float f = Math.Min((float)area.Width / s.Width, (float)area.Height / s.Height);
                if (!max.IsEmpty) f = Math.Min(f, Math.Min((float)max.Width / s.Width, (float)max.Height / s.Height));
                s = new Size(Math.Max(1, (int)(s.Width * f)), Math.Max(1, (int)(s.Height * f)));
            }
            int v = (int)align;
            int x = (v & 0x111) != 0 ? area.X : (v & 0x222) != 0 ? area.X + (area.Width - s.Width) / 2 : area.Right - s.Width;
            int y = v <= 4 ? area.Y : v <= 0x40 ? area.Y + (area.Height - s.Height) / 2 : area.Bottom - s.Height;
            return new Rectangle(x, y, s.Width, s.Height);
        }
    }
}
