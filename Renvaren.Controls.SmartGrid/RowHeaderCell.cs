/*
 * A row header cell that paints its own background, then either a one-based row number or its
 * text, and then a triangular pointer on the active row. Selection comes from the grid's
 * ActiveRowIndex, and Draw calls DrawPointer to fill the triangle.
 */
using System;
using System.Drawing;
using Renvaren.Drawing;

namespace Renvaren.Controls.SmartGrid
{
	public class RowHeaderCell : CustomCell
	{
		public RowHeaderCell(Cell cell)
			: base(cell)
		{
		}

		internal RowHeaderCell(SmartGrid parent, int rowIndex, int columnIndex, int x, int y, bool bSelected) 
			: base(parent, rowIndex, columnIndex, x, y, bSelected)
		{
		}
		
		public override bool Selected
		{
			get 
			{ 
				// Selection is derived from the grid's active row rather than the stored flag, and
				// an active row of -1 selects nothing.
				int activeRow = Parent.ActiveRowIndex;
				if (activeRow == RowIndex && activeRow != -1)
					return true;
				return false; 
			}
		}
		
		protected internal override void Draw(Graphics gr)
		{
			Style s = Style;
			bool RightToLeft = (Parent != null ? Parent.RightToLeft : false);
			int width = Width;
			int height = Height;
			Color backColor = s.BackColor;
			if (backColor == Color.Transparent)
				backColor = Parent.GetColor(CellTypeIndex);
			Color foreColor = Style.ForeColor;
			if (foreColor == Color.Transparent)
				foreColor = Parent.GetColor(4 + CellTypeIndex);

			gr.FillRectangle(SmartGrid.GetBrush(backColor), 
                X + ((RightToLeft ? 1 : 0)), Y, width - 1, height - ((Parent != null && Parent.GridLines) ? 1 : 0));

			float dpiX = gr.DpiX/96;
			float dpiY = gr.DpiY/96;
			// At 96 DPI these are 3, 5 and 5 pixels.
			int arrowW = (int)(3 * dpiX);
			int arrowX = (int)(5 * dpiX);
			int arrowY = (int)(5* dpiY);

			// row header text
			string text = null;
			// Auto-numbering shows one-based numbers, so RowIndex 0 shows "1", while a negative
			// row index always uses Text.
			if(Parent.RowHeaderAutoNumber && RowIndex >= 0)
				text = Convert.ToString(RowIndex + 1);
			else
				text = Text;
			if (!string.IsNullOrEmpty(text))
			{
				int paddingLeft = (int)(2 * dpiX);
				int paddingTop = (int)(1 * dpiY);

				// Data rows reserve 2*arrowW + arrowX, which is 11 pixels at 96 DPI, for the
				// pointer, while a negative row index keeps only the padding.
				int maxX = RowIndex < 0 ? paddingLeft : 2 * arrowW + arrowX;

				Rectangle textRect = new Rectangle(X + ((RightToLeft ? paddingLeft : maxX)), Y + paddingTop, width - maxX - paddingLeft, height - paddingTop * 2);
				Alignment align = s.TextAlignment;
				if (align == Alignment.Default)
					align = Column.Alignment;
				// Alignment falls back from the style to the column, and then to middle-left, or
				// middle-right under RightToLeft.
				if (align == Alignment.Default)
					align = RightToLeft ? Alignment.MiddleRight : Alignment.MiddleLeft;
				DrawStringOptions opt = DrawStringOptions.Clip;
				GraphicsEx.DrawAlignedString(gr, text, s.Font, SmartGrid.GetBrush(foreColor), textRect, (Renvaren.Drawing.Alignment)align, opt);
			}

			if (Selected)
			{
				int arrowXpoint = X + ((RightToLeft) ? (width - arrowX - arrowW) : arrowW);
				// The triangle is 2*arrowY tall, so for height 20 at 96 DPI it spans Y+4 to Y+14
				// with its tip at Y+9.
				int arrowYpoint = Y + height / 2 - arrowY - 1;
				DrawPointer(gr, foreColor, arrowXpoint, arrowYpoint, arrowX, arrowY, RightToLeft);
			}
		}
		
		public static void DrawPointer(Graphics gr, Color color, int x, int y, int w, int h, bool rightToLeft)
		{
			// Builds a triangle w wide and 2h tall with its tip at y+h: the vertical edge is at x
			// with the tip pointing right, or at x+w with the tip pointing left when rightToLeft
			// is set.
			Point[] points = new Point[3];
			if (rightToLeft)
			{
				points[0].X = x + w;
				points[1].X = x + w;
				points[2].X = x;
				points[1].Y = y;
				y += h;
				points[2].Y = y;
				y += h;
				points[0].Y = y;
			}
			else
			{
				points[0].X = x;
				points[1].X = x;
				points[2].X = x + w;
				points[0].Y = y;
				y += h;
				points[2].Y = y;
				y += h;
				points[1].Y = y;
			}
			gr.FillPolygon(SmartGrid.GetBrush(color), points);
		}
	}
}
