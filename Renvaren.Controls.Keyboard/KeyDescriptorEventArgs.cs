/*
 * Event data that carries the KeyDescriptor passed to the constructor, exposed read-only through
 * Key.
 */
using System;
using System.Drawing.Text;
using System.Windows.Forms;
using System.Xml.Serialization;

namespace Renvaren.Controls.Keyboard {
	public class KeyDescriptorEventArgs : EventArgs {
		KeyDescriptor m_Key;

		public KeyDescriptorEventArgs (KeyDescriptor aKey) {
			m_Key = aKey;
		}
		public KeyDescriptor Key { get { return m_Key; } }

	}

}
