/*
 * Keeps DeviceValueType items both as an ordered list and in a dictionary keyed by their Type_Id
 * cast to int, so items can be found by id. The hiding Add, AddRange, Remove, RemoveAt,
 * RemoveRange and Clear keep the two stores in step, but only when called through a TypeCollection
 * reference. Calls through a List<DeviceValueType> reference or the indexer reach the base list
 * and leave Types unchanged. GetItem and GetItemType use the dictionary to hand out fresh
 * instances or runtime types by id.
 */
using System;
using System.Collections.Generic;
using Brimeto.Types.Devices;

namespace Brimeto.Xnp.Wrapper.Reflection
{
    /// <summary>
    ///  types collection wrapper
    /// </summary>
    internal class TypeCollection : List<DeviceValueType>
    {
        /// <summary>
        /// types hashmap
        /// </summary>
        private readonly Dictionary<int, DeviceValueType> types = new Dictionary<int, DeviceValueType>();
        /// <summary>
        /// internal types list name
        /// </summary>
        private readonly string name = String.Empty;

        /// <summary>
        /// return internal types collection name
        /// </summary>
        public string Name
        {
            get { return name; }
        }

        /// <summary>
        /// returns types hashmap
        /// </summary>
        public Dictionary<int, DeviceValueType> Types
        {
            get { return types; }
        }

        /// <summary>
        /// Constructor of <see cref="TypeCollection"/>
        /// </summary>
        public TypeCollection(string name)
            : base()
        {
            this.name = name;
        }

        /// <summary>
        /// Constructor of <see cref="TypeCollection"/>
        /// </summary>
        public TypeCollection(string name, IEnumerable<DeviceValueType> collection)
            : base()
        {
            this.name = name;
            // AddRange here is the hiding version, so items with a repeated Type_Id are dropped
            // and the first one is kept.
            AddRange(collection);
        }

        /// <summary>
        /// Constructor of <see cref="TypeCollection"/>
        /// </summary>
        public TypeCollection(string name, int capacity)
            : base(capacity)
        {
            this.name = name;
        }

        /// <summary>
        /// remove item from hashmap
        /// </summary>
        /// <param name="type"></param>
        private void RemoveOverload(DeviceValueType type)
        {
            if (types.ContainsKey((int)type.Type_Id))
            {
                types.Remove((int)type.Type_Id);
            }
        }

        /// <summary>
        /// returns new instance of internal device type class with given id
        /// </summary>
        public DeviceValueType GetItem(int id)
        {
            if (!types.ContainsKey(id))
            {
                return null;
            }

            // A fresh object of the stored item's runtime type is created on each call, which
            // needs a public parameterless constructor; the stored item itself is not returned.
            object instance = Activator.CreateInstance(types[id].GetType());
            if (instance is DeviceValueType)
            {
                return instance as DeviceValueType;
            }
            return null;
        }

        /// <summary>
        /// get internal type type with given type id
        /// </summary>
        public Type GetItemType(int id)
        {
            if (!this.types.ContainsKey(id))
            {
                return null;
            }
            return this.types[id].GetType();
        }

        public new void Clear()
        {
            // Both stores are emptied so no id stays mapped to a removed item.
            types.Clear();
            base.Clear();
        }

        public new void Add(DeviceValueType item)
        {
            // Duplicate ids are ignored silently: adding a second item with Type_Id 7 leaves the
            // first item in both the list and the dictionary.
            if (this.types.ContainsKey((int)item.Type_Id))
            {
                return;
            }
            base.Add(item);
            this.types.Add((int)item.Type_Id, item);
        }

        public new void AddRange(IEnumerable<DeviceValueType> collection)
        {
            foreach (DeviceValueType dvt in collection)
            {
                Add(dvt);
            }
        }

        public new bool Remove(DeviceValueType item)
        {
            this.RemoveOverload(item);
            return base.Remove(item);
        }

        public new void RemoveAt(int index)
        {
            // Out-of-range indexes are ignored instead of throwing.
            if (index >= 0 && index < Count)
            {
                DeviceValueType dvt = base[index];
                this.RemoveOverload(dvt);
                base.RemoveAt(index);
            }
        }

        public new void RemoveRange(int index, int count)
        {
            int end = index + count;
            if (index >= 0 && index < Count)
            {
                // Clamping only bounds the loop that clears dictionary entries. For Count 5, index
                // 3 and count 4 it clears positions 3 and 4, while argument checks are left to
                // List.RemoveRange.
                if (end > Count)
                {
                    end = Count;
                }
                for (int position = index; position < end; position++)
                {
                    DeviceValueType dvt = (base[position]);
                    this.RemoveOverload(dvt);
                }
            }
            base.RemoveRange(index, count);
        }
    }
}
