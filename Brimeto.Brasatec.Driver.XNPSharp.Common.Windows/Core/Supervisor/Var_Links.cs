/*
 * Wraps an array of LinkTypeWrap entries as a supervisor variable and moves it to and from a
 * binary stream. ToBinaryStream writes the array and ParseBinaryStream unpacks it back into the
 * same field, so the layout is whatever TArray<LinkTypeWrap> produces. Equality delegates to the
 * array's Equals, and GetHashCode returns a constant that is consistent with it.
 */
using System;
using System.IO;

using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.Supervisor
{
    [Variable]
    class Var_Links : VariableType
    {
        public const UInt16 VariableId = 65296;  // 0xFF10

        private TArray<LinkTypeWrap> _links;

        /// <summary>
        /// Uses an empty array by default, so serialization and comparison never meet a null field.
        /// </summary>
        public Var_Links()
        {
            _links = new TArray<LinkTypeWrap>();
        }

        public Var_Links(TArray<LinkTypeWrap> links)
        {
            _links = links;
        }

        /// <summary>
        /// Each get converts the stored TArray to a plain array, and each set replaces the stored
        /// TArray with a converted one.
        /// </summary>
        public LinkTypeWrap[] Links
        {
            get
            {
                return (LinkTypeWrap[])_links;
            }
            set
            {
                _links = (TArray<LinkTypeWrap>)value;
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
        /// Every instance hashes to 0, so equal instances always share a hash, as Equals requires.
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

            if (obj.GetType() != typeof(Var_Links))
            {
                return base.Equals(obj);
            }

            var other = (Var_Links)obj;

            if (!_links.Equals(other._links))
            {
                return false;
            }

            return true;
        }

        public static bool operator == (Var_Links a, Var_Links b)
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

            // Reached only with a non-null a; a null b then yields false.
            return a.Equals(b);
        }

        public static bool operator != (Var_Links a, Var_Links b)
        {
            return !(a == b);
        }

        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                _links.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// Parsed becomes Complete only after UnPack returns. On an exception it is set to Failed,
        /// and the exception continues to the caller.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                Globals.UnPack<TArray<LinkTypeWrap>>(reader, out _links);
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
