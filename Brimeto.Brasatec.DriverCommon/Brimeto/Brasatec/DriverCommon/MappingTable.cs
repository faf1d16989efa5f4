using System;
using System.Collections.Generic;

namespace Brimeto.Brasatec.DriverCommon
{
    /// <summary>
    /// A two-way table between the keys and values a subclass enters in Fill. Map is the one shared
    /// instance of TSelf, made on first use; "new TSelf()" makes a separate, filled table.
    /// </summary>
    /// <typeparam name="TSelf">The subclass itself.</typeparam>
    /// <typeparam name="TKey">The type of the keys.</typeparam>
    /// <typeparam name="TValue">The type of the values.</typeparam>
    public abstract class MappingTable<TSelf, TKey, TValue> where TSelf : MappingTable<TSelf, TKey, TValue>
    {
        private static readonly Lazy<TSelf> map = new Lazy<TSelf>(() => (TSelf)Activator.CreateInstance(typeof(TSelf), true));

        private readonly Dictionary<TKey, TValue> keyToValue = new Dictionary<TKey, TValue>();
        private readonly Dictionary<TValue, TKey> valueToKey = new Dictionary<TValue, TKey>();

        /// <summary>
        /// Fills the table through the subclass's Fill.
        /// </summary>
        protected MappingTable()
        {
            Fill();
        }

        /// <summary>
        /// The shared table.
        /// </summary>
        public static TSelf Map
        {
            get { return map.Value; }
        }

        /// <summary>
        /// Enters the pairs of the table with Add.
        /// </summary>
        protected virtual void Fill()
        {
        }

        /// <summary>
        /// Enters a pair. A key or a value that is already in the table keeps its first partner, so
        /// two keys with one value map that value back to the key added first.
        /// </summary>
        protected void Add(TKey key, TValue value)
        {
            if (!keyToValue.ContainsKey(key))
                keyToValue.Add(key, value);
            if (!valueToKey.ContainsKey(value))
                valueToKey.Add(value, key);
        }

        public TValue MapKeyToValue(TKey key)
        {
            TValue value;
            if (!keyToValue.TryGetValue(key, out value))
                throw new ArgumentOutOfRangeException("key", key, string.Format("{0} has no value for this key.", GetType().Name));
            return value;
        }

        public TKey MapValueToKey(TValue value)
        {
            TKey key;
            if (!valueToKey.TryGetValue(value, out key))
                throw new ArgumentOutOfRangeException("value", value, string.Format("{0} has no key for this value.", GetType().Name));
            return key;
        }

        public bool HasValueForKey(TKey key)
        {
            return keyToValue.ContainsKey(key);
        }

        public bool HasKeyForValue(TValue value)
        {
            return valueToKey.ContainsKey(value);
        }
    }
}
