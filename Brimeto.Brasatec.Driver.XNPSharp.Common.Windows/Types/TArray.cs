/*
 * Holds a list of class-typed elements and reads or writes it as an unsigned 32-bit count followed
 * by each element's own binary form. Reading goes through ParseBinaryStream, which decodes the
 * count and passes it to UnArray, and UnArray builds and parses one element at a time.
 * ToBinaryStream writes the same layout back out. The Parsed status records whether the last read
 * finished or threw. Equality compares element sequences, and implicit operators convert to and
 * from plain arrays.
 */
using System;
using System.IO;
using System.ComponentModel;
using System.Linq;
using System.Collections.Generic;
using Brimeto.Core;

namespace Brimeto.Types
{
    [TypeConverter(typeof(TypeConverter))]
    class TArray<T> : List<T>, ICalrivoTypeSerialize where T : class, new()
    {
        /// <summary>
        /// Unset until ParseBinaryStream runs, and that method is the only code here that assigns
        /// it.
        /// </summary>
        private ParsedStatus mParsedStatus;
        /// <summary>
        /// Static per closed generic type, so every TArray&lt;T&gt; with the same T shares one
        /// cached hash, and zero means it has not been computed yet.
        /// </summary>
        private static Int32 mHash;
        #region Constructors
        public TArray()
            : base()
        { }
        public TArray(Int32 capacity)
            : base(capacity)
        { }
        /// <summary>
        /// Capacity matches the array length, or 0 when the array is null, so a null array gives an
        /// empty list.
        /// </summary>
        public TArray(T[] values)
            : base(values == null ? 0 : values.Length)
        {
            if (values != null)
            {
                base.AddRange(values);
            }
        }
        /// <summary>
        /// Capacity is used as given even when it is smaller than values.Length, because List grows
        /// as needed.
        /// </summary>
        public TArray(Int32 capacity, T[] values)
            : base(capacity)
        {
            if (values != null)
            {
                base.AddRange(values);
            }
        }
        #endregion
        #region Properties
        [Browsable(false)]
        public ParsedStatus Parsed
        {
            get
            {
                return mParsedStatus;
            }
            protected set
            {
                mParsedStatus = value;
            }
        }

        [Browsable(false)]
        public bool ParsedOk
        {
            get
            {
                return (Parsed == ParsedStatus.Complete);
            }
        }
        #endregion
        #region Serialization/Deserialization
        /// <summary>
        /// Creates length new elements with T's parameterless constructor. Each element that
        /// implements ICalrivoTypeSerialize reads itself from the reader with a count of 1, and
        /// other elements are added unread. A length of zero or less returns null, not an empty
        /// array.
        /// </summary>
        protected static T[] UnArray(BinaryReader reader, int length)
        {
            ICalrivoTypeSerialize parser = null;
            if (length <= 0)
            {
                return null;
            }
            List<T> values = new List<T>();
            for (int index = 0; index < length; index++)
            {
                T item = Activator.CreateInstance<T>();
                parser = item as ICalrivoTypeSerialize;
                if (parser != null)
                {
                    parser.ParseBinaryStream(reader, 1);
                }
                values.Add(item);
            }
            return values.ToArray();
        }

        /// <summary>
        /// The count argument is not used, because the element count comes from the stream. Parsed
        /// elements are appended after whatever the list already holds.
        /// </summary>
        public void ParseBinaryStream(BinaryReader reader, int count)
        {
            try {
                TU32 length = new TU32();
                length.ParseBinaryStream(reader, 1);
                // An empty array on the wire counts as a finished parse that adds nothing.
                if (length == (TU32)0)
                {
                    Parsed = ParsedStatus.Complete;
                    return;
                }
                Int32 size = (Int32)length;
                // Rejects a count whose Int32 conversion comes out negative.
                if (size < 0)
                {
                    throw new InvalidDataException("Array length is out of range.");
                }
                T[] temp = TArray<T>.UnArray(reader, size);
                if (temp != null && temp.Length != 0)
                {
                    AddRange(temp);
                    Parsed = ParsedStatus.Complete;
                }
            } catch (Exception) {
                // Records the failure before rethrowing, so a caller that catches the exception
                // still sees ParsedOk as false.
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }

        public void ToBinaryStream(BinaryWriter writer)
        {
            // The count goes first as a UInt32, which is the length prefix that ParseBinaryStream
            // reads back.
            writer.Write((UInt32)Count);
            if (Count == 0)
            {
                return;
            }
            using (var _values = GetEnumerator())
            {
                while (_values.MoveNext())
                {
                    // The cast requires every element to implement ICalrivoTypeSerialize, and any
                    // element that does not throws InvalidCastException.
                    ICalrivoTypeSerialize parser = (ICalrivoTypeSerialize)_values.Current;
                    if (parser != null)
                    {
                        parser.ToBinaryStream(writer);
                    }
                }
            }
        }
        #endregion
        #region Implicit Conversion
        /// <summary>
        /// A null TArray becomes a null array, and otherwise List.ToArray returns a new array copy.
        /// </summary>
        public static implicit operator T[](TArray<T> other)
        {
            if ((object)other == null) {
                return (T[])null;
            }
            return other.ToArray();
        }
        public static implicit operator TArray<T>(T[] other)
        {
            if (other == null) {
                return (TArray<T>)null;
            }
            // Copies the array into a new list whose capacity equals the array length.
            return new TArray<T>(other.Length, other);
        }
        public static bool operator ==(TArray<T> a, TArray<T> b)
        {
            // Casting to Object makes these null checks compare references instead of calling this
            // operator again.
            if ((Object)a == null)
            {
                return (Object)b == null;
            }
            return a.Equals(b);
        }
        public static bool operator !=(TArray<T> a, TArray<T> b)
        {
            if ((Object)a == null)
            {
                return (Object)b != null;
            }
            return !a.Equals(b);
        }
        #endregion

        public static TArray<T> FromBinaryStream(BinaryReader reader)
        {
            TArray<T> temp;
            Globals.UnPack<TArray<T>>(reader, out temp);
            return temp;
        }

        #region Equality

        /// <summary>
        /// Two lists are equal when they hold equal elements in the same order, using T's default
        /// equality. A null argument is never equal.
        /// </summary>
        public bool Equals(TArray<T> other)
        {
            if ((Object)other == null)
            {
                return false;
            }
            if (ReferenceEquals(this, other))
            {
                return true;
            }
            return this.SequenceEqual(other);
        }

        public override bool Equals(object obj)
        {
            TArray<T> cast = obj as TArray<T>;
            if ((Object)cast == null)
            {
                return false;
            }
            // This overload skips the reference shortcut but reaches the same result.
            return this.SequenceEqual<T>(cast);
        }

        //Give each new generic a unique hashcode based on type name
        public override Int32 GetHashCode()
        {
            // Derived lazily from the runtime type's full name. Lists of the same type therefore
            // share one hash whatever they hold, which keeps it consistent with the sequence-based
            // Equals.
            if (TArray<T>.mHash == 0)
            {
                TArray<T>.mHash = GetType().FullName.GetHashCode();
            }
            return TArray<T>.mHash;
        }
        #endregion
    }
}
