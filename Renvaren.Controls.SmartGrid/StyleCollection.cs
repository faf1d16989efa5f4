using System;
using System.Collections;

namespace Renvaren.Controls.SmartGrid
{
    /// <summary>
    /// Collection of styles.
    /// </summary>
    /// <remarks>
    /// For documentation, see the <see cref="CollectionBase"/> class.
    /// </remarks>
    public class StyleCollection : CollectionBase, IDisposable
    {
        private SmartGrid Parent;

        internal StyleCollection(SmartGrid parent)
        {
            Parent = parent;
        }

        /// <exclude/>
        public void Dispose()
        {
            foreach (Style style in this)
                style.Dispose();
            Parent = null;
        }

        internal void SetParent(SmartGrid parent)
        {
            Parent = parent;
        }

        /// <summary>
        /// The counter starts at Count + 1 and goes up until the name is unused. With two styles, a
        /// plain Style tries Style3, then Style4, and so on.
        /// </summary>
        string CreateStyleName(Style style)
        {
            int index = InnerList.Count + 1;
            string styleName = "";
            do
            {
                styleName = style.GetType().Name + index.ToString();
                ++index;
            } while (Contains(styleName));
            return styleName;
        }

        /// <summary>
        /// Determines whether a style is in the collection.
        /// </summary>
        /// <include file='doc.xml' path='doc/ContainsStyleName/Method[(@name="" or not(@name)) and count(Param)=1]/*' />   
        public bool Contains(string styleName)
        {
            return IndexOf(styleName) >= 0;
        }

        /// <summary>
        /// Searches for the specified style and returns the zero-based index of the first occurrence within the entire <see cref="StyleCollection"/>.
        /// </summary>
        /// <include file='doc.xml' path='doc/IndexOfStyleName/Method[(@name="" or not(@name)) and count(Param)=1]/*' />   
        public int IndexOf(string styleName)
        {
            // The scan runs from the end. When nothing matches, the loop leaves i at -1, which is
            // the not-found result that Contains and the name indexer test for.
            int i = InnerList.Count-1;
            for (; i >= 0; i--)
            {
                if (((Style)InnerList[i]).Name == styleName) //base comparison checks for null!
                {
                    return i;
                }
            }
            return i; 
        }

        /// <summary>
        /// Returns the zero-based index of the specified style within the <see cref="StyleCollection"/>.
        /// </summary>
        /// <include file='doc.xml' path='doc/ContainsStyleName/Method[(@name="" or not(@name)) and count(Param)=1]/*' />   
        public int IndexOf(Style style)
        {
            return InnerList.IndexOf(style);
        }

        /// <summary>
        /// Removes a style from the <see cref="StyleCollection"/>
        /// </summary>
        /// <include file='doc.xml' path='doc/RemoveStyle/Method[(@name="" or not(@name)) and count(Param)=1]/*' />   
        public void Remove(Style style)
        {
            int index = this.IndexOf(style);
            if (index >= 0)
                List.RemoveAt(index);
        }

        /// <summary>
        /// Removes the style with the specified name from the <see cref="StyleCollection"/>.
        /// </summary>
        /// <include file='doc.xml' path='doc/RemoveStyleName/Method[(@name="" or not(@name)) and count(Param)=1]/*' />   
        public void Remove(string name)
        {
            int index = this.IndexOf(name);
            if (index >= 0)
                List.RemoveAt(index);
        }

        /// <summary>
        /// Adds a style to the <see cref="StyleCollection"/>.
        /// </summary>
        /// <include file='doc.xml' path='doc/AddStyle/Method[(@name="" or not(@name)) and count(Param)=1]/*' />   
        public int Add(Style style)
        {
            // The duplicate check runs before an empty name is replaced, so a generated name never
            // triggers the duplicate exception itself.
            if (style == null)
                throw new NullReferenceException();
            if (Contains(style.Name))
                throw new ArgumentException("Duplicate style name: " + style.Name);// we need to control the uniqueness of style names
            // An empty name is replaced by a generated one, so styles added here are reachable by
            // name.
            if (style.Name == "")
                style.Name = CreateStyleName(style);
            return List.Add(style);
        }

        /// <summary>
        /// Inserts a new style at the specified index.
        /// </summary>
        /// <include file='doc.xml' path='doc/InsertStyle/Method[(@name="" or not(@name)) and count(Param)=2]/*' />   
        public void Insert(int index, Style style)
        {
            // Unlike Add, this does not check the name or generate one.
            List.Insert(index, style);
        }

        /// <summary>
        /// Gets or sets the <see cref="Style"/> at the specified index.
        /// </summary>
        /// <include file='doc.xml' path='doc/StyleStyleIndex/Indexer/*' />   
        public Style this[int index]
        {
            get { return (Style)InnerList[index]; }
            set { List[index] = value; }
        }

        /// <summary>
        /// Gets the <see cref="Style"/> with the specified name.
        /// </summary>
        /// <include file='doc.xml' path='doc/StyleStyleName/Indexer/*' />   
        public Style this[string name]
        {
            get
            {
                int index = IndexOf(name);
                if (index >= 0)
                    return (Style) InnerList[index];
                else
                    return null;
            }
        }

        /// <exclude/>
        protected override void OnClear()
        {
            // Handlers are detached before the list empties, so cleared styles no longer refresh
            // the grid.
            foreach (Style style in InnerList)
                style.Changed -= new EventHandler(this.OnStyleChanged);
            base.OnClear();
        }

        /// <exclude/>
        protected override void OnInsertComplete(int index, object value)
        {
            // Every inserted style refreshes the owning grid's layout whenever it raises Changed.
            base.OnInsertComplete(index, value);
            ((Style)value).Changed += new EventHandler(OnStyleChanged);
        }

        /// <exclude/>
        protected override void OnRemove(int index, object value)
        {
            ((Style)value).Changed -= new EventHandler(OnStyleChanged);
            base.OnRemove(index, value);
        }

        /// <exclude/>
        protected override void OnSetComplete(int index, object oldValue, object newValue)
        {
            ((Style)oldValue).Changed -= new EventHandler(this.OnStyleChanged);
            // The old style is unhooked before the new one is hooked, so a replaced style stops
            // driving layout updates.
            base.OnSetComplete(index, oldValue, newValue);
            ((Style)newValue).Changed += new EventHandler(OnStyleChanged);
        }

        private void OnStyleChanged(object sender, EventArgs e)
        {
            // After Dispose, Parent is null and style changes are ignored.
            if (Parent != null)
                Parent.UpdateLayout();
        }

    }//class end
}
