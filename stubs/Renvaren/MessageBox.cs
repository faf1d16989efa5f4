// Stands in for the Renvaren toolkit (Renvaren.Controls.MessageBox): a message box that shows a text and
// a list of menu items, returns the value of the item the user picks (mouse, arrow keys and Enter),
// or the cancel value on Escape; its look comes from the shared Settings.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;

namespace Renvaren.Controls.MessageBox
{
    /// <summary>One choice of a message box: the text shown and the value returned.</summary>
    public class MenuItem
    {
        public MenuItem(string text, object value) { Text = text ?? ""; Value = value; }
        public string Text { get; set; }
        public object Value { get; set; }
    }

    /// <summary>The look and behaviour every message box takes.</summary>
    public class MessageBoxSettings
    {
        public bool TopMost { get; set; }
        public Color Background { get; set; } = SystemColors.Window;
        public Color Foreground { get; set; } = SystemColors.WindowText;
        public Color SelectedBackground { get; set; } = SystemColors.Highlight;
        public Color SelectedForeground { get; set; } = SystemColors.HighlightText;
        public Color TitleBackground { get; set; } = SystemColors.ActiveCaption;
        public Color TitleForeground { get; set; } = SystemColors.ActiveCaptionText;
        public Renvaren.Drawing.GradientColor SelectedBackgroundGradient { get; set; }
        public Renvaren.Drawing.GradientColor TitleBackgroundGradient { get; set; }
        /// <summary>Preselects the default item.</summary>
        public bool AutoDefaultButton { get; set; } = true;
        /// <summary>Closing the box without a choice returns the default value instead of the cancel value.</summary>
        public bool AutoDefaultResult { get; set; }
        /// <summary>Adds space between the items.</summary>
        public bool MultilineSpace { get; set; } = true;
        /// <summary>Width of the box in percent of the screen's working area.</summary>
        public int WidthWeight { get; set; } = 80;
        public Font TextFont { get; set; } = new Font("Tahoma", 9f, FontStyle.Regular);
        public Font TitleFont { get; set; } = new Font("Tahoma", 9f, FontStyle.Bold);
    }

    public static class MessageBoxEx
    {
        public static MessageBoxSettings Settings { get; } = new MessageBoxSettings();

        /// <summary>Labels of the standard buttons, by result.</summary>
        public static Dictionary<DialogResult, string> DefaultButtonLabels { get; } = new Dictionary<DialogResult, string>
        {
            { DialogResult.OK, "OK" }, { DialogResult.Cancel, "Cancel" }, { DialogResult.Abort, "Abort" }, { DialogResult.Retry, "Retry" },
            { DialogResult.Ignore, "Ignore" }, { DialogResult.Yes, "Yes" }, { DialogResult.No, "No" }, { DialogResult.None, "No" },
        };

        /// <summary>
        /// Shows the text and the items and returns the value of the chosen item; Escape (when
        /// allowCancel is set) returns cancelValue.
        /// </summary>
        public static T Show<T>(MessageBoxIcon icon, bool allowCancel, string text, T defaultValue, T cancelValue, params MenuItem[] items)
        {
            using (var box = new MessageBoxForm(icon, text, items ?? new MenuItem[0], defaultValue, allowCancel))
            {
                box.ShowDialog(Form.ActiveForm);
                if (box.Chosen != null) return (T)Convert.ChangeType(box.Chosen.Value, typeof(T));
                return Settings.AutoDefaultResult ? defaultValue : cancelValue;
            }
        }

        private sealed class MessageBoxForm : Form
        {
            private readonly MenuItem[] _items;
            private readonly string _text;
            private readonly MessageBoxIcon _icon;
            private readonly bool _allowCancel;
            private int _selected = -1;
            private int _titleHeight, _textHeight, _itemHeight;
            internal MenuItem Chosen;

            internal MessageBoxForm(MessageBoxIcon icon, string text, MenuItem[] items, object defaultValue, bool allowCancel)
            {
                _icon = icon; _text = (text ?? "").TrimEnd(); _items = items; _allowCancel = allowCancel;
                FormBorderStyle = FormBorderStyle.None;
                StartPosition = FormStartPosition.CenterScreen;
                ShowInTaskbar = false;
                KeyPreview = true;
                TopMost = Settings.TopMost;
                DoubleBuffered = true;
                Text = Application.ProductName;
                if (Settings.AutoDefaultButton)
                    for (int i = 0; i < items.Length; i++) if (Equals(items[i].Value, defaultValue)) { _selected = i; break; }
                Measure();
            }

            private void Measure()
            {
                var area = Screen.PrimaryScreen.WorkingArea;
                int width = Math.Max(120, area.Width * Math.Max(10, Math.Min(100, Settings.WidthWeight)) / 100);
                using (var g = CreateGraphics())
                {
                    _titleHeight = (int)Math.Ceiling(g.MeasureString("Ag", Settings.TitleFont).Height) + 6;
                    _textHeight = _text.Length == 0 ? 0 : (int)Math.Ceiling(g.MeasureString(_text, Settings.TextFont, width - 12 - IconSize).Height) + 8;
                    _itemHeight = (int)Math.Ceiling(g.MeasureString("Ag", Settings.TextFont).Height) + (Settings.MultilineSpace ? 10 : 4);
                }
                ClientSize = new Size(width, Math.Min(area.Height, _titleHeight + _textHeight + _items.Length * _itemHeight + 4));
            }

            private int IconSize => _icon == MessageBoxIcon.None ? 0 : 36;
            private Rectangle ItemRect(int i) => new Rectangle(2, _titleHeight + _textHeight + i * _itemHeight, ClientSize.Width - 4, _itemHeight);

            protected override void OnPaint(PaintEventArgs e)
            {
                var g = e.Graphics;
                using (var b = new SolidBrush(Settings.Background)) g.FillRectangle(b, ClientRectangle);
                var title = new Rectangle(0, 0, ClientSize.Width, _titleHeight);
                Fill(g, title, Settings.TitleBackground, Settings.TitleBackgroundGradient);
                using (var b = new SolidBrush(Settings.TitleForeground)) g.DrawString(Text, Settings.TitleFont, b, new RectangleF(4, 3, title.Width - 8, title.Height - 3));
                var icon = IconFor(_icon);
                if (icon != null) g.DrawIcon(icon, new Rectangle(6, _titleHeight + 4, 32, 32));
                using (var b = new SolidBrush(Settings.Foreground))
                    g.DrawString(_text, Settings.TextFont, b, new RectangleF(6 + IconSize, _titleHeight + 4, ClientSize.Width - 12 - IconSize, _textHeight));
                for (int i = 0; i < _items.Length; i++)
                {
                    var r = ItemRect(i);
                    bool sel = i == _selected;
                    if (sel) Fill(g, r, Settings.SelectedBackground, Settings.SelectedBackgroundGradient);
                    using (var b = new SolidBrush(sel ? Settings.SelectedForeground : Settings.Foreground))
                    using (var sf = new StringFormat { LineAlignment = StringAlignment.Center, Trimming = StringTrimming.EllipsisCharacter, FormatFlags = StringFormatFlags.NoWrap })
                        g.DrawString(_items[i].Text, Settings.TextFont, b, Rectangle.Inflate(r, -6, 0), sf);
                }
                ControlPaint.DrawBorder(g, ClientRectangle, SystemColors.ControlDarkDark, ButtonBorderStyle.Solid);
            }

            private static Icon IconFor(MessageBoxIcon icon)
            {
                switch (icon)
                {
                    case MessageBoxIcon.Question: return SystemIcons.Question;
                    case MessageBoxIcon.Error: return SystemIcons.Error;
                    case MessageBoxIcon.Warning: return SystemIcons.Warning;
                    case MessageBoxIcon.Information: return SystemIcons.Information;
                    default: return null;
                }
            }

            private static void Fill(Graphics g, Rectangle r, Color solid, Renvaren.Drawing.GradientColor gradient)
            {
                if (gradient != null && gradient.StartColor.A != 0 && gradient.EndColor.A != 0)
                    Painter.Fill(g, r, gradient.StartColor, gradient.EndColor, gradient.EndColor, gradient.EndColor, 100, gradient.FillDirection == Renvaren.Drawing.FillDirection.Vertical ? 1 : 0);
                else using (var b = new SolidBrush(solid)) g.FillRectangle(b, r);
            }

            private void Choose(int i)
            {
                if (i < 0 || i >= _items.Length) return;
                Chosen = _items[i];
                DialogResult = DialogResult.OK;
            }

            protected override void OnMouseDown(MouseEventArgs e)
            {
                base.OnMouseDown(e);
                for (int i = 0; i < _items.Length; i++) if (ItemRect(i).Contains(e.Location)) { _selected = i; Invalidate(); Choose(i); return; }
            }

            protected override void OnKeyDown(KeyEventArgs e)
            {
                base.OnKeyDown(e);
                switch (e.KeyCode)
                {
                    case Keys.Down: if (_selected < _items.Length - 1) { _selected++; Invalidate(); } e.Handled = true; break;
                    case Keys.Up: if (_selected > 0) { _selected--; Invalidate(); } e.Handled = true; break;
                    case Keys.Enter: Choose(_selected); e.Handled = true; break;
                    case Keys.Escape: if (_allowCancel) DialogResult = DialogResult.Cancel; e.Handled = true; break;
                    default:
                        // A digit picks the item with that number (1 = first).
                        int d = e.KeyCode >= Keys.D1 && e.KeyCode <= Keys.D9 ? e.KeyCode - Keys.D1 : e.KeyCode >= Keys.NumPad1 && e.KeyCode <= Keys.NumPad9 ? e.KeyCode - Keys.NumPad1 : -1;
                        if (d >= 0 && d < _items.Length) { _selected = d; Choose(d); e.Handled = true; }
                        break;
                }
            }
        }
    }
}
