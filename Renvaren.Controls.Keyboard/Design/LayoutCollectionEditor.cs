/*
 * Collection editor for layouts that names each new item Layout plus a running counter, and calls
 * the edited owner's Invalidate by reflection after editing.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.Design;

namespace Renvaren.Controls.Keyboard.Design {
	internal class LayoutCollectionEditor: CollectionEditor {
		private int m_nUnique = 1;
		public LayoutCollectionEditor(Type type) : base( type ) {
		}
		public override object EditValue(ITypeDescriptorContext context, IServiceProvider isp, object value)	{
			object o = base.EditValue (context, isp, value);
			ReflectionHelper.InvokeMethod(context.Instance, "Invalidate", new Type[0], null);

			return o;
		}
		protected override object CreateInstance(Type itemType) {
			object mul = base.CreateInstance(itemType);
			string OldName = "Layout" + m_nUnique;
			ReflectionHelper.SetPropertyValue(mul, "Name", OldName);
			m_nUnique++;

			return mul;
		}
		/// <summary>
		/// Removing an item lowers the counter: after Layout1 and Layout2 are created and one is
		/// removed, the next new item is named Layout2 again.
		/// </summary>
		protected override void DestroyInstance(object instance) {
			m_nUnique--;
			base.DestroyInstance (instance);
		}
	}
}
