/*
 * A cell whose Text, Image and Style can be set individually: each getter returns the stored value
 * when one is set and otherwise the column-derived value from Cell, so setting null reverts to the
 * column's value.
 */
using System.Drawing;

namespace Renvaren.Controls.SmartGrid
{
	public class CustomCell : Cell
	{
		string m_Text;
		Image m_Image;
		Style m_Style;
		
		public CustomCell(Cell cell)
			: base(cell)
		{
		}

		internal CustomCell(SmartGrid parent, int rowIndex, int columnIndex, int x, int y, bool bSelected) 
			: base(parent, rowIndex, columnIndex, x, y, bSelected)
		{
		}

		public override string Text
		{
			get { return (m_Text == null ? base.Text : m_Text); }
			set { m_Text = value; }
		}

		public override Image Image
		{
			get { return (m_Image == null ? base.Image : m_Image); }
			set { m_Image = value; }
		}
		
		public override Style Style
		{
			get { return (m_Style == null ? base.Style : m_Style); }
			set { m_Style = value; }
		}
	}
}
