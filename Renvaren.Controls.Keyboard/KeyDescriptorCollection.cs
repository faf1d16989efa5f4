using System;
using System.Collections;
using System.Collections.Generic;

namespace Renvaren.Controls.Keyboard
{
    /// <summary>
    /// A strongly typed collection of <see cref="KeyDescriptor">KeyDescriptor</see> objects.
    /// </summary>
    public class KeyDescriptorCollection : CollectionBase
    {
        #region Event handlers
        /// <summary>
        /// This relays every contained key's RefreshKeyRequired event, with the collection as the
        /// sender.
        /// </summary>
        internal event RefreshKeyRequiredEventHandler RefreshKeyRequired;
        protected virtual void OnRefreshKeyRequired(KeyDescriptorEventArgs anArgs)
        {
            if (RefreshKeyRequired != null)
                RefreshKeyRequired(this, anArgs);
        }
        #endregion

        #region Properties
        internal IParentControl m_Parent = null;
        #endregion

        #region Public members
        public KeyDescriptorCollection()
            : base()
        {
        }
        ///	<summary>
        /// Adds a <see cref="KeyDescriptor">KeyDescriptor</see> object to the collection.
        /// </summary>
        public void Add(KeyDescriptor anItem)
        {
            // A null item throws before anything is added. The parent is passed on only when this
            // collection already has one.
            anItem.RefreshKeyRequired += new RefreshKeyRequiredEventHandler(KeyDescriptor_RefreshKeyRequired);
            if (m_Parent != null)
                anItem.m_Parent = m_Parent;
            this.List.Add(anItem);
        }

        private void KeyDescriptor_RefreshKeyRequired(object sender, KeyDescriptorEventArgs e)
        {
            this.OnRefreshKeyRequired(e);
        }
        /// <summary>
        /// Removes a <see cref="KeyDescriptor">KeyDescriptor</see>  object 
        /// at the specified index in the collection.
        /// </summary>
        public void Remove(int anIndex)
        {
            // A bad index throws IndexOutOfRangeException. This differs from the
            // ArgumentOutOfRangeException that CollectionBase.RemoveAt throws.
            if (anIndex > this.Count - 1 || anIndex < 0)
                throw new IndexOutOfRangeException();
            else
            {
                if (this.List[anIndex] != null && this.List[anIndex] is Renvaren.Controls.Keyboard.KeyDescriptor)
                {
                    Renvaren.Controls.Keyboard.KeyDescriptor key = this.List[anIndex] as Renvaren.Controls.Keyboard.KeyDescriptor;
                    if (key != null)
                    {
                        // Unhooking the key and clearing its parent stops a removed key from
                        // requesting repaints. CollectionBase.RemoveAt and Clear remove items
                        // without doing this.
                        key.RefreshKeyRequired -= new RefreshKeyRequiredEventHandler(this.KeyDescriptor_RefreshKeyRequired);
                        key.m_Parent = null;
                    }
                }
                this.List.RemoveAt(anIndex);
            }
        }
        ///<summary>
        /// Retrieves the <see cref="KeyDescriptor">KeyDescriptor</see> object stored at a specific 
        /// index (position) in the collection.
        ///</summary>
        public KeyDescriptor this[int index]
        {
            get { return (KeyDescriptor)(this.List[index]); }
            // The setter replaces an item without hooking its event or setting its parent.
            set { this.List[index] = value; }
        }
        ///<summary>
        /// Retrieves index (position) of a specific <see cref="KeyDescriptor">KeyDescriptor</see> object in the collection.
        ///</summary>
        public int IndexOf(KeyDescriptor value)
        {
            return (List.IndexOf(value));
        }
        ///<summary>
        /// Defines whether the specific <see cref="KeyDescriptor">KeyDescriptor</see> object is in the collection.
        /// </summary>
        public bool Contains(KeyDescriptor value)
        {
            return List.Contains(value);
        } 
        #endregion
    }
}
