/*
 * A hidden, info-coloured control that shows its Text as a tooltip. Show measures the text and
 * sizes the control to fit the parent's width. It then places the control above and centred on the
 * given point and makes it visible. OnPaint draws a black frame and the text, aligned right or
 * left by the right-to-left flag stored in Show.
 */
namespace Renvaren.Controls.SmartGrid
{
	using System;
	using System.Drawing;
	using System.Windows.Forms;

	internal class ToolTip : Control
	{
		private bool m_rightToLeft;

		public ToolTip()
		{
			this.Visible = false;
			this.BackColor = SystemColors.Info;
			this.ForeColor = SystemColors.InfoText;
			this.Text = "";
		}

		protected override void Dispose( bool disposing )
		{
			base.Dispose( disposing );
		}

		protected override void OnPaint(PaintEventArgs e)
		{
			base.OnPaint (e);
			Rectangle r = ClientRectangle;
			r.Width -= 1;
			r.Height -= 1;
			e.Graphics.DrawRectangle(new Pen(Color.Black), r);
			r.X += 4;
			r.Y += 2;
			r.Width -= 4;
			r.Height -= 2;
			using (SolidBrush brush = new SolidBrush(this.ForeColor))
			{
				Renvaren.Drawing.DrawStringOptions f = SmartGrid.GetRtlWordWrap(m_rightToLeft);
                Renvaren.Drawing.Alignment a = m_rightToLeft ? Renvaren.Drawing.Alignment.CenterRight : Renvaren.Drawing.Alignment.CenterLeft;
				Renvaren.Drawing.GraphicsEx.DrawAlignedString(e.Graphics, this.Text, this.Font, brush, r, a, f);
			}
		}

		public void Show(Point pt, bool rtl)
		{
			m_rightToLeft = rtl;
			int maxw = this.Parent.Width - 20;
			Graphics gr = CreateGraphics();
			SizeF sizef = gr.MeasureString(this.Text, this.Font);
			
			// Measured width kept between 8 and the parent width minus 20, plus 8 padding, then
			// used as the wrap width for the aligned measurement.
			int width = Math.Min(maxw, Math.Max((int)sizef.Width, 8)) + 8;

			Size size = Renvaren.Drawing.GraphicsEx.MeasureString(gr, this.Text, this.Font, width, rtl);

			width = size.Width + 8;
			int height = size.Height + 8;

			pt.Y -= height;
			if (pt.Y < 0)
				pt.Y = 0;

			// Centred on pt, shifted left to stay within maxw, and moved to x 10 if that reaches 0
			// or below; e.g. pt.X 100 and width 60 give 70.
			pt.X -= width/2;
			if (pt.X + width > maxw)
				pt.X -= (pt.X + width) - maxw;

			if (pt.X <= 0) pt.X = 10;

			gr.Dispose();

			this.ClientSize = new Size(width, height);

			this.Location = pt;
			this.Visible = true;
			this.BringToFront();
		}
	}
}
