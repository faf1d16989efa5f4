/*
 * Holds a supervisor variable made of an enabled flag and an array of strings, and moves it to and
 * from a binary stream. The VariableType overrides supply its fixed identifier, category and
 * device interface. ToBinaryStream writes Enabled and then the array, and ParseBinaryStream reads
 * them back in that same order, so the two methods must change together. Equality compares both
 * values, and GetHashCode returns a constant so it never disagrees with that value-based Equals.
 */
using System;
using System.IO;

using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.Supervisor
{
    [Variable]
    class ConfigurationKeys : VariableType
    {
        public const UInt16 VariableId = 65302;   // 0xFF16

        /// <summary>
        /// Kept as TArray so serialization and Equals work on the wire type. The KeyArray property
        /// converts it to and from a plain array.
        /// </summary>
        private TArray<TStringA> _keyArray;

        /// <summary>
        /// Defaults to disabled with an empty array, so a fresh instance can be written or compared
        /// without null fields.
        /// </summary>
        public ConfigurationKeys ()
        {
            Enabled = new TBool (false);
            _keyArray = new TArray<TStringA> ();
        }

        public ConfigurationKeys (
            TBool enabled,
            TArray <TStringA> keyArray
            )
        {
            Enabled = enabled;
            _keyArray = keyArray;
        }

        public TBool Enabled { get; set; }

        public TStringA [] KeyArray
        {
            get
            {
                return (TStringA[])_keyArray;
            }
            set
            {
                _keyArray = (TArray<TStringA>)value;
            }
        }

        public override UInt16 Variable_Id
        {
            get
            {
                return VariableId;
            }
        }

        public override UInt16 Category
        {
            get
            {
                return 2;
            }
        }

        public override Byte Func_InterfaceId
        {
            get
            {
                return (Byte)DeviceTypes.Supervisor;
            }
        }

        /// <summary>
        /// Every instance returns the same hash, which stays consistent with Equals whatever the
        /// field values are.
        /// </summary>
        public override int GetHashCode()
        {
            return 0;
        }

        public override bool Equals(object obj)
        {
            if (obj == null)
            {
                return false;
            }

            // Objects of any other runtime type, subclasses included, are handed to the base
            // comparison.
            if (obj.GetType() != typeof(ConfigurationKeys))
            {
                return base.Equals(obj);
            }

            var other = (ConfigurationKeys)obj;

            if (!Enabled.Equals(other.Enabled))
            {
                return false;
            }
            if (!_keyArray.Equals(other._keyArray))
            {
                return false;
            }

            return true;
        }

        public static bool operator == (ConfigurationKeys a, ConfigurationKeys b)
        {
            // If both are null, return true.
            if (((object)a == null) && ((object)b == null))
            {
                return true;
            }

            // If only the left one is null, return false.
            if ((object)a == null)
            {
                return false;
            }

            // A null right operand reaches Equals(null) and yields false, so a == null is false
            // for any non-null a.
            return a.Equals(b);
        }

        public static bool operator != (ConfigurationKeys a, ConfigurationKeys b)
        {
            return !(a == b);
        }

        public override void ToBinaryStream (BinaryWriter writer)
        {
            try
            {
                Enabled.ToBinaryStream(writer);
                _keyArray.ToBinaryStream(writer);
            }
            catch(Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// Reads Enabled before the array, matching ToBinaryStream. If the array fails to unpack,
        /// Enabled already holds the new value, and Parsed is set to Failed before the exception is
        /// rethrown.
        /// </summary>
        public override void ParseBinaryStream (BinaryReader reader, int count)
        {
            try
            {
                Globals.UnPack<TBool> (reader, out TBool enabled);
                Enabled = enabled;
                Globals.UnPack<TArray<TStringA>> (reader, out _keyArray);
                Parsed = ParsedStatus.Complete;
            }
            catch(Exception)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
