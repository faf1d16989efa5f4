/*
 * Collection editor for key descriptors that names each new item KeyDescriptor plus a running
 * counter, and calls the edited owner's Invalidate by reflection after editing.
 */
using System;
using System.ComponentModel.Design;
using System.ComponentModel;

namespace Renvaren.Controls.Keyboard.Design {
	internal class KeyDescriptorCollectionEditor: CollectionEditor {
		int m_nUnique = 1;
		public KeyDescriptorCollectionEditor(Type type) : base( type ) {}
		public override object EditValue(ITypeDescriptorContext context, IServiceProvider isp, object value) {
			object o = base.EditValue (context, isp, value);
			ReflectionHelper.InvokeMethod(context.Instance, "Invalidate", new Type[0], null);
			return o;
		}
		protected override object CreateInstance(Type itemType) {
			object mul = base.CreateInstance(itemType);
			string OldName = "KeyDescriptor" + m_nUnique;
			ReflectionHelper.SetPropertyValue(mul, "Name", OldName);
			
			m_nUnique++;
			return mul;
		}
		/// <summary>
		/// Removing an item lowers the counter: after KeyDescriptor1 and KeyDescriptor2 are created
		/// and one is removed, the next new item is named KeyDescriptor2 again.
		/// </summary>
		protected override void DestroyInstance(object instance) {
			m_nUnique--;
			base.DestroyInstance (instance);
		}
	}
}
