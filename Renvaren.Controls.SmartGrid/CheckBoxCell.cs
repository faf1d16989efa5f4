/*
 * Draws a cell as a checkbox image instead of text, with the checked state read from the cell's
 * data. Draw fills the background the same way a plain cell does and picks the grid's checked or
 * unchecked source image. It then recolours that image for the style's checkbox colours and caches
 * the result in one of two grid-owned tables, keyed by a hash of both colours, so each colour pair
 * is recoloured once per state. IsDataChecked is static and needs no cell instance.
 */
using System;
using System.Globalization;
using System.Drawing;
using System.Collections;
using System.Drawing.Imaging;
using Renvaren.Drawing;

namespace Renvaren.Controls.SmartGrid
{
	public class CheckBoxCell : CustomCell
	{
		public CheckBoxCell(Cell c)
			: base(c)
		{
		}

		internal CheckBoxCell(SmartGrid parent, int rowIndex, int columnIndex, int x, int y, bool bSelected) 
			: base(parent, rowIndex, columnIndex, x, y, bSelected)
		{
		}

		/// <summary>
		/// Read-only here; the state follows Data, so changing Data changes what is drawn.
		/// </summary>
		public bool Checked
		{
			get { return IsDataChecked(Data); }
		}
		
		/// <summary>
		/// Unlike the base cell, no text, tooltip or border is drawn, and a header gets a flat fill
		/// rather than the gradient; the bottom pixel is left clear only when grid lines are on.
		/// </summary>
		protected internal override void Draw(Graphics gr)
		{
            bool RightToLeft = (Parent != null ? Parent.RightToLeft : false);
            Style style = Style;
            // calculate the cell rectangle
            int width = Width;
            int height = Height;
            int x = X;
            int y = Y;
            int typeIndex = CellTypeIndex;
            //  draw the background
            bool drawGridLines = (Parent != null && Parent.GridLines);
			bool columnGridLine = (Column != null && Column.GridLine);
            Color backColor = style.BackColor;
            if (backColor == Color.Transparent) 
                backColor = Parent.GetColor(typeIndex);
            if (Selected && Parent != null && Parent.SelectionVistaStyle)
            {
                GradientFill.DrawVistaGradient(gr, backColor,
                    new Rectangle(X + ((RightToLeft && columnGridLine) ? 1 : 0), Y, width - (columnGridLine ? 1 : 0), height - (drawGridLines ? 1 : 0)),
                    FillDirection.Vertical);
            }
            else
            {
                gr.FillRectangle(SmartGrid.GetBrush(backColor),
                    X + (((RightToLeft) && columnGridLine) ? 1 : 0), Y, width - (columnGridLine ? 1 : 0), height - (drawGridLines ? 1 : 0));
            }
			// draw the checkbox
			bool bChecked = Checked;
			Color foreChkColor = style.CheckBoxForeColor;
			Color backChkColor = style.CheckBoxBackColor;
			// A transparent checkbox background takes the cell background chosen above, so the box
			// matches selected or alternating rows.
			if(backChkColor == Color.Transparent)
				backChkColor = backColor;
			Image img;
			int hashKey = GetHashKey(foreChkColor, backChkColor);
			// Checked and unchecked images live in separate tables, so the same colour key can
			// hold both states without clashing.
			Hashtable collection = bChecked ? Parent.m_htCheckBoxesChecked : Parent.m_htCheckBoxesUnchecked;
			if (collection.Contains(hashKey))
			{
				img = (Image)collection[hashKey];
			}
			else
			{
				// The result is cached even when it is the unchanged source image, as it is for
				// black on white.
				img = GetCheckBoxImage(bChecked ? Parent.imgChecked : Parent.imgUnchecked, foreChkColor, backChkColor);
				collection[hashKey] = img;
			}
            // Uses the live Width and Height less one pixel so the box stays clear of the grid
            // lines.
            Rectangle rect = new Rectangle(x + ((RightToLeft && Column != null && Column.GridLine) ? 1 : 0), y, Width - 1, Height - 1);
			Alignment align = Style.ImageAlignment;
			if (align == Alignment.Default)
				align = Column.Alignment;
			Utility.DrawCheckBox(gr, img, rect, (Renvaren.Drawing.Alignment)align);
		}
		
		/// <summary>
		/// Recolours a black-on-white checkbox image using colour keys; black on white returns the
		/// original, and every other pair returns a new bitmap.
		/// </summary>
		protected virtual Image GetCheckBoxImage(Image original, Color foreColor, Color backColor)
		{
			if (foreColor == Color.Black && backColor == Color.White)
				return original;
			Image result = null;
			ImageAttributes ia = new ImageAttributes();
			Rectangle r = new Rectangle(0, 0, original.Width, original.Height);
			// Inverts the image in three passes, using violet as a temporary key. Temp becomes
			// violet where the source is black, and the mask turns that into violet over black.
			// Drawing the mask onto white with violet keyed out then leaves white where the source
			// was black and black where it was white.
			if (backColor == Color.Black && foreColor == Color.White)
			{
				Image temp = new Bitmap(original.Width, original.Height);
				Image mask = new Bitmap(original.Width, original.Height);
				Graphics gtemp = Graphics.FromImage(temp);
				Graphics gmask = Graphics.FromImage(mask);
				Color special = Color.Violet;
				gtemp.FillRectangle(SmartGrid.GetBrush(special), r);
				ia.SetColorKey(Color.Black, Color.Black);
				gtemp.DrawImage(original, r, r.X, r.Y, r.Width, r.Height, GraphicsUnit.Pixel, ia);
				gmask.FillRectangle(SmartGrid.GetBrush(Color.Black), r);
				ia.SetColorKey(Color.White, Color.White);
				gmask.DrawImage(temp, r, r.X, r.Y, r.Width, r.Height, GraphicsUnit.Pixel, ia);
				gtemp.FillRectangle(SmartGrid.GetBrush(Color.White), r);
				ia.SetColorKey(special, special);
				gtemp.DrawImage(mask, r, r.X, r.Y, r.Width, r.Height, GraphicsUnit.Pixel, ia);
				return temp;
			}
			// Fills with the fore colour and keys out black, so the source's black marks take the
			// fore colour; the second pass keys out white over a black fill, turning the source's
			// white areas black.
			if (backColor == Color.Black && foreColor != Color.Black)
			{
				result = new Bitmap(original.Width, original.Height);
				ia.SetColorKey(Color.Black, Color.Black);
				Graphics gresult = Graphics.FromImage(result);
				if (foreColor != Color.White)
					gresult.FillRectangle(SmartGrid.GetBrush(foreColor), r);
				gresult.DrawImage(original, r, r.X, r.Y, r.Width, r.Height, GraphicsUnit.Pixel, ia);
				Image temp = new Bitmap(result.Width, result.Height);
				Graphics gtemp = Graphics.FromImage(temp);
				gtemp.FillRectangle(SmartGrid.GetBrush(Color.Black), r);
				ia.SetColorKey(Color.White, Color.White);
				gtemp.DrawImage(result, r, r.X, r.Y, r.Width, r.Height, GraphicsUnit.Pixel, ia);
				return temp;
			}
			// For any other background, white pixels are keyed out over the back colour, then
			// black pixels are keyed out over the fore colour when it is not black.
			if (backColor != Color.White)
			{
				result = new Bitmap(original.Width, original.Height);
				ia.SetColorKey(Color.White, Color.White);
				Graphics gresult = Graphics.FromImage(result);
				gresult.FillRectangle(SmartGrid.GetBrush(backColor), r);
				gresult.DrawImage(original, r, r.X, r.Y, r.Width, r.Height, GraphicsUnit.Pixel, ia);
				if (foreColor != Color.Black)
				{
					ia.SetColorKey(Color.Black, Color.Black);
					Image temp = new Bitmap(original.Width, original.Height);
					Graphics gtemp = Graphics.FromImage(temp);
					gtemp.FillRectangle(SmartGrid.GetBrush(foreColor), r);
					gtemp.DrawImage(result == null ? original : result, r, r.X, r.Y, r.Width, r.Height, GraphicsUnit.Pixel, ia);
					return temp;
				}
				return result;
			}
			// On a white background only the mark changes: result is still null here, so the
			// source is drawn with black keyed out over the fore colour.
			if (foreColor != Color.Black)
			{
				ia.SetColorKey(Color.Black, Color.Black);
				Image temp = new Bitmap(original.Width, original.Height);
				Graphics gtemp = Graphics.FromImage(temp);
				gtemp.FillRectangle(SmartGrid.GetBrush(foreColor), r);
				gtemp.DrawImage(result == null ? original : result, r, r.X, r.Y, r.Width, r.Height, GraphicsUnit.Pixel, ia);
				return temp;
			}
			return result;
		}
		
		/// <summary>
		/// The key carries only colours; checked and unchecked are kept apart by the two tables
		/// rather than by the key.
		/// </summary>
		private int GetHashKey(Color foreColor, Color backColor)
		{
			// The channel values are joined without separators, so different colours can give the
			// same string; the cache could then return a mistmatched image.
			string str = foreColor.A.ToString()
				+ foreColor.R.ToString() + foreColor.G.ToString() + foreColor.B.ToString()
				+ backColor.A.ToString() + backColor.R.ToString() + backColor.G.ToString() + backColor.B.ToString();
			return str.GetHashCode();
		}
		
		/// <summary>
		/// Accepts booleans, integer types, numeric strings and "true"/"false"; null, empty strings
		/// and anything that cannot be converted count as unchecked.
		/// </summary>
		internal static bool IsDataChecked(object data)
		{
			// The outer catch handles text that neither int.Parse nor bool.Parse accepts.
			try
			{
				if (data is bool)
					return Convert.ToBoolean(data);
				if (data is int || data is short || data is byte)
					return Convert.ToInt32(data) != 0;
				// Other types such as long or decimal are turned into text, so 5L reads as "5" and
				// is checked, while 1.5 fails both parses and falls to the outer catch.
				string temp = data is string ? (string)data : Convert.ToString(data);
				if (string.IsNullOrEmpty(temp))
					return false;
				// A numeric string is tried first, so "0" is unchecked and "2" is checked.
				try { return int.Parse(temp) != 0; }
				catch { return bool.Parse(temp); }
			}
			catch
			{
				try
				{
					// Values the text parse rejects get one more try: a double 1.5 converts to
					// true here because it is non-zero, while text such as "yes" throws again and
					// ends unchecked.
					return (bool)Convert.ChangeType(data, TypeCode.Boolean, CultureInfo.CurrentCulture);
				}
				catch
				{
					return false;
				}
			}
		}
	}
}
