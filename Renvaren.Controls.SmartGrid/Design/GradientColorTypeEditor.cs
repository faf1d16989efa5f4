namespace Renvaren.Controls.SmartGrid.Design
{
	using System.ComponentModel;
	using System.Drawing.Design;

	/// <summary>
	/// Paints a preview of a gradient colour in the property grid.
	/// </summary>
	public class GradientColorTypeEditor : UITypeEditor
	{
		public override bool GetPaintValueSupported(ITypeDescriptorContext context)
		{
			return true;
		}

		public override void PaintValue(PaintValueEventArgs e)
		{
			GradientColor gc = e.Value as GradientColor;
			if (gc == null)
			{
				base.PaintValue(e);
				return;
			}
			gc.DrawGradient(e.Graphics, e.Bounds);
		}

		public override UITypeEditorEditStyle GetEditStyle(ITypeDescriptorContext context)
		{
			return UITypeEditorEditStyle.None;
		}
	}
}
