using System.Collections.Generic;

namespace Brimeto.Types
{
    /// <summary>
    /// A Dictionary with add-or-replace helpers. TValue must be a reference type.
    /// </summary>
    internal class MyMap<TKey, TValue> : Dictionary<TKey, TValue> where TValue : class
    {
        /// <summary>
        /// Initializes a new instance of the System.Collections.Generic.Dictionary`2 class
        /// that is empty, has the default initial capacity, and uses the default equality
        /// comparer for the key type.
        /// </summary>
        public MyMap() : base()
        {
        }

        /// <summary>
        /// Initializes a new instance of the System.Collections.Generic.Dictionary`2 class
        /// that contains elements copied from the specified System.Collections.Generic.IDictionary
        /// `2 and uses the default equality comparer for the key type.
        /// </summary>
        /// <param name="dictionary">
        ///   The System.Collections.Generic.IDictionary`2 whose elements are copied to the new
        /// System.Collections.Generic.Dictionary`2.
        /// </param>
        public MyMap(IDictionary<TKey, TValue> dictionary) : base(dictionary)
        {
        }

        /// <summary>
        /// Initializes a new instance of the System.Collections.Generic.Dictionary`2 class
        /// that is empty, has the default initial capacity, and uses the specified System.Collections.Generic.IEqualityComparer`1.
        /// </summary>
        /// <param name="comparer">
        /// The System.Collections.Generic.IEqualityComparer`1 implementation to use when
        /// comparing keys, or null to use the default System.Collections.Generic.EqualityComparer`1
        /// for the type of the key.
        /// </param>
        public MyMap(IEqualityComparer<TKey> comparer) : base(comparer)
        {
        }

        /// <summary>
        /// Initializes a new instance of the System.Collections.Generic.Dictionary`2 class
        /// that is empty, has the specified initial capacity, and uses the default equality
        /// comparer for the key type.
        /// </summary>
        /// <param name="capacity"> The initial number of elements that the System.Collections.Generic.Dictionary`2
        /// can contain.
        /// </param>
        public MyMap(int capacity) : base(capacity)
        {
        }

        /// <summary>
        /// Initializes a new instance of the System.Collections.Generic.Dictionary`2 class
        /// that contains elements copied from the specified System.Collections.Generic.IDictionary
        /// `2 and uses the specified System.Collections.Generic.IEqualityComparer`1.
        /// </summary>
        /// <param name="dictionary"> The System.Collections.Generic.IDictionary`2 whose elements are copied to
        /// the new System.Collections.Generic.Dictionary`2.
        /// </param>
        /// <param name="comparer">
        /// The System.Collections.Generic.IEqualityComparer`1 implementation to use when
        /// comparing keys, or null to use the default System.Collections.Generic.EqualityComparer`1
        /// for the type of the key.
        /// </param>
        public MyMap(IDictionary<TKey, TValue> dictionary, IEqualityComparer<TKey> comparer) : base(dictionary, comparer)
        {
        }

        /// <summary>
        /// Initializes a new instance of the System.Collections.Generic.Dictionary`2 class
        /// that is empty, has the specified initial capacity, and uses the specified System.Collections.Generic.IEqualityComparer`1.
        /// </summary>
        /// <param name="capacity"> The initial number of elements that the System.Collections.Generic.Dictionary`2
        /// can contain.
        /// </param>
        /// <param name="comparer">
        /// The System.Collections.Generic.IEqualityComparer`1 implementation to use when
        /// comparing keys, or null to use the default System.Collections.Generic.EqualityComparer`1
        /// for the type of the key.
        /// </param>
        public MyMap(int capacity, IEqualityComparer<TKey> comparer) : base(capacity, comparer)
        {
        }

        /// <summary>
        /// Inserts a new key/value into the dictionary, if such a key already exists, assigns 
        /// given value to this  key. 
        /// </summary>
        /// <param name="key"> The key to add.</param>
        /// <param name="value"> The value to add.</param>
        /// <returns> True if the value was stored.</returns>
        public bool AddOrAssign(TKey key, TValue value)
        {
            // Replace is true here, so this overload always returns true.
            return AddOrAssign(key, value, true);
        }

        /// <summary>
        /// Inserts a new key/value into the dictionary. If a such a key already exists, replaces/asigns 
        /// value if replace is true, nothing if false.
        /// </summary>
        /// <param name="key"> The key to add.</param>
        /// <param name="value"> The value to add.</param>
        /// <param name="replace"> if true, will replace/asign the given value to the given key
        /// in case key is already exists, does nothing if false.</param>
        /// <returns> True if the value was stored, false if the key exists and replace is false.</returns>
        public bool AddOrAssign(TKey key, TValue value, bool replace)
        {
            // The key check and the add are two steps that are not atomic, so concurrent writers
            // need outside locking.
            if (this.ContainsKey(key))
            {
                if (replace)
                {
                    // Only the value changes. The existing key entry stays.
                    this[key] = value;
                }
                else
                {
                    // The stored value is left untouched when false is returned.
                    return false;
                }
            }
            else
            {
                // The key was checked above, so Add does not hit a duplicate here.
                Add(key, value);
            }

            return true;
        }

        /// <summary>
        /// Removes an element from the collection, dos nothing if not exists.
        /// </summary>
        /// <param name="key"> The key to remote</param>
        /// <returns> True if successfuly removed</returns>
        public bool Remove(TKey key)
        {
            // Same result as Dictionary.Remove: false for a missing key. A null key throws
            // ArgumentNullException.
            return base.Remove(key);
        }
    }
}
