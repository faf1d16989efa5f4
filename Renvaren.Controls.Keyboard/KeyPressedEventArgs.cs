/*
 * Carries one key descriptor to key-press handlers. Handled starts false and changes only through
 * its setter, so a handler can flag the press as dealt with and code reading the args afterwards
 * can check it.
 */
using System;

namespace Renvaren.Controls.Keyboard
{
    public class KeyPressedEventArgs : global::System.EventArgs
    {
        private global::Renvaren.Controls.Keyboard.KeyDescriptor m_Key;
        private bool m_Handled;

        public KeyPressedEventArgs(global::Renvaren.Controls.Keyboard.KeyDescriptor aKey)
        {
            this.m_Key = aKey;
            this.m_Handled = false;
        }

        public global::Renvaren.Controls.Keyboard.KeyDescriptor Key
        {
            get
            {
                return this.m_Key;
            }
        }

        public bool Handled
        {
            get
            {
                return this.m_Handled;
            }
            set
            {
                this.m_Handled = value;
            }
        }
    }
}
