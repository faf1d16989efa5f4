using System;
using System.Collections.Generic;

namespace Brimeto.Types
{
    /// <summary>
    /// The RelationList is a List<T> having a parent object (not nccessaryly), 
    /// and sets the parent to given objects that are added or inserted to the list and 
    /// clears the parent on object removal.
    /// 
    /// Only items implementing ICollectableBase get their parent set or cleared.
    /// 
    /// The add and insert methods accept a modifier that is invoked for every item 
    /// after its insertion.
    /// </summary>
    internal partial class RelationList<T> : IList<T> where T : class
    {
        /// <summary>
        /// Given to every added item that implements ICollectableBase. It may be null, and then
        /// items get a null Parent.
        /// </summary>
        protected ICollectableBase parent;
        protected List<T> theList;

        #region constructors

        public RelationList(ICollectableBase parent)
        {
            this.parent = parent;
            this.theList = new List<T>();
        }

        public RelationList(ICollectableBase parent, IEnumerable<T> collection)
        {
            this.parent = parent;
            this.theList = new List<T>(collection);
        }

        public RelationList(ICollectableBase parent, int capacity)
        {
            this.parent = parent;
            this.theList = new List<T>(capacity);
        }

        #endregion

        #region Private


        /// <summary>
        /// Null items, and items that do not implement ICollectableBase, are left as they are.
        /// </summary>
        protected void ClearParent(T item)
        {
            if (null == item)
                return;

            ICollectableBase p = item as ICollectableBase;
            if (null != p)
            {
                p.Parent = null;
            }
        }

        /// <summary>
        /// Null items, and items that do not implement ICollectableBase, are left as they are.
        /// </summary>
        protected void SetParent(T item)
        {
            if (null == item)
                return;

            ICollectableBase p = item as ICollectableBase;
            if (null != p)
            {
                p.Parent = parent;
            }
        }

        #endregion Private

        #region Public additional methods (to DotNet List<T>)

        public virtual void Sort(IComparer<T> comparer)
        {
            theList.Sort(0, theList.Count, comparer);
        }

        public virtual void Sort(int index, int count, IComparer<T> comparer)
        {
            theList.Sort(index, count, comparer);
        }

        /// <summary>
        /// Refreshes every item of the list by invoking the corrresponding method. 
        /// No refresh is done if the given list is empty.
        /// </summary>
        /// <param name="refresh"> Method, if not null is invoked for every item of the list. </param>
        public virtual void Refresh(Refreshed refresh)
        {
            // An empty list never calls refresh.
            if ((null == theList) || (0 == theList.Count))
                return;

            if (null != refresh)
            {
                foreach (T t in theList)
                {
                    refresh(this, t);
                }
            }
        }

        internal delegate void InsertModifier(object sender, object item);
        internal delegate void Refreshed(object sender, object item);

        public virtual void Add(T item, InsertModifier modifier)
        {
            // The item is stored and gets its parent before the modifier runs, so the modifier
            // sees it in place.
            theList.Add(item);
            SetParent(item);

            if (null != modifier)
            {
                modifier(this, item);
            }
        }

        public virtual void AddRange(IEnumerable<T> collection, InsertModifier modifier)
        {
            // The collection is enumerated twice, once by AddRange and once by the loop. It must
            // give the same items both times, or parents and list contents will differ.
            theList.AddRange(collection);

            foreach (T t in collection)
            {
                SetParent(t);
                if (null != modifier)
                {
                    modifier(this, t);
                }
            }
        }

        public virtual void Insert(int index, T item, InsertModifier modifier)
        {
            theList.Insert(index, item);
            SetParent(item);
            if (null != modifier)
            {
                modifier(this, item);
            }
        }

        public virtual void InsertRange(int index, IEnumerable<T> collection, InsertModifier modifier)
        {
            // As in AddRange, the collection is enumerated twice and must give the same items both
            // times.
            theList.InsertRange(index, collection);
            foreach (T t in collection)
            {
                SetParent(t);
                if (null != modifier)
                {
                    modifier(this, t);
                }
            }
        }

        public virtual bool Remove(T item)
        {
            // The parent is cleared whether or not the item was found in the list.
            bool ret = theList.Remove(item);

            ClearParent(item);
            return ret;
        }

        public virtual int RemoveAll(Predicate<T> match)
        {
            // The matches are collected first because RemoveAll only returns a count. The
            // predicate runs twice for each item.
            List<T> l2 = theList.FindAll(match);
            int ret = theList.RemoveAll(match);
            foreach (T t in l2)
            {
                ClearParent(t);
            }
            return ret;
        }

        public virtual void RemoveRange(int index, int count)
        {
            // GetRange copies the items before they are removed, so their parents can still be
            // cleared afterwards.
            List<T> l2 = theList.GetRange(index, count);
            theList.RemoveRange(index, count);
            foreach (T t in l2)
            {
                ClearParent(t);
            }
        }

        public virtual T[] ToArray()
        {
            return theList.ToArray();
        }

        #endregion

        #region Implementation of IList<T>
        /// <summary>
        /// Adds an item to the List<T>.
        /// 
        /// The method just inserts onject to the list, and serts its parent. 
        /// No additinal refreshing is done.
        /// </summary>
        /// <param name="item"> object to add. </param>
        public void Add(T item)
        {
            Add(item, null);
        }

        public void Clear()
        {
            foreach (T t in theList)
            {
                ClearParent(t);
            }
            theList.Clear();
        }

        public bool Contains(T item)
        {
            return theList.Contains(item);
        }

        public void CopyTo(T[] array, int arrayIndex)
        {
            theList.CopyTo(array, arrayIndex);
        }

        /// <summary>
        /// Gets the number of elements actually contained in the List<T>.
        /// </summary>
        public int Count
        {
            get
            {
                return theList.Count;
            }
        }

        public bool IsReadOnly
        {
            get
            {
                return ((ICollection<T>)theList).IsReadOnly;
            }
        }

        public IEnumerator<T> GetEnumerator()
        {
            return theList.GetEnumerator();
        }

        System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator()
        {
            return theList.GetEnumerator();
        }

        public int IndexOf(T item)
        {
            return theList.IndexOf(item);
        }

        public void Insert(int index, T item)
        {
            Insert(index, item, null);
        }

        public void RemoveAt(int index)
        {
            RemoveRange(index, 1);
        }

        
        public T this[int index]
        {
            get { return theList[index]; }
            // The new item gets this list's parent.
            set { T old = theList[index]; theList[index] = value; ClearParent(old); SetParent(value); }
        }

        #endregion


    }
}
