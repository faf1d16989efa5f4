/*
 * Paints a gradient color preview in the property grid by calling the value's DrawGradient method
 * with the grid's Graphics and bounds. Its edit style is None, so there is no drop-down or dialog.
 */
using System.ComponentModel;
using System.ComponentModel.Design.Serialization;
using System.Windows.Forms;
using System.Drawing;
using System.Drawing.Design;

namespace Renvaren.Controls.Keyboard.Design
{
	/// <summary>
	/// Editor that paints a preview of a gradient color.
	/// </summary>
	public class GradientColorTypeEditor : UITypeEditor
	{
		public override void PaintValue(PaintValueEventArgs e)
		{
			// A null value falls back to the base painting.
			if (e.Value == null)
			{
				base.PaintValue(e);
				return;
			}
			object o = e.Value;
			ReflectionHelper.InvokeMethod(o,"DrawGradient", new object[]{e.Graphics, e.Bounds});
		}

		public override bool GetPaintValueSupported(ITypeDescriptorContext context)
		{
			return true;
		}

		public override UITypeEditorEditStyle GetEditStyle(ITypeDescriptorContext context)
		{
			return UITypeEditorEditStyle.None;
		}
	}
}
