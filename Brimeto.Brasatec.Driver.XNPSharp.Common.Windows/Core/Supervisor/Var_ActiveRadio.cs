/*
 * Represents a supervisor variable whose content is an array of LinkTypeWrap entries, and moves it
 * to and from a binary stream. Its overrides fix the identifier, category and device interface.
 * ToBinaryStream writes the array, and ParseBinaryStream unpacks it straight back into the field,
 * recording the result in Parsed. It has the same element type and stream layout as Var_Links,
 * differing only in identifier and category.
 */
using System;
using System.IO;

using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.Supervisor
{
    [Variable]
    class Var_ActiveRadio : VariableType
    {
        public const UInt16 VariableId = 65297;   // 0xFF11

        /// <summary>
        /// Held as TArray so it serializes and compares directly. The Radios property converts it
        /// to and from a plain array.
        /// </summary>
        private TArray<LinkTypeWrap> _radios;

        public Var_ActiveRadio()
        {
            _radios = new TArray<LinkTypeWrap>();
        }

        /// <summary>
        /// Stores the reference as given, so a null array makes Equals and ToBinaryStream throw
        /// NullReferenceException.
        /// </summary>
        public Var_ActiveRadio(TArray<LinkTypeWrap> radios)
        {
            _radios = radios;
        }

        public LinkTypeWrap[] Radios
        {
            get
            {
                return (LinkTypeWrap[])_radios;
            }
            set
            {
                _radios = (TArray<LinkTypeWrap>)value;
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
                return 16;
            }
        }

        public override Byte Func_InterfaceId
        {
            get
            {
                return (Byte)DeviceTypes.Supervisor;
            }
        }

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

            if (obj.GetType() != typeof(Var_ActiveRadio))
            {
                // Different runtime types, including subclasses, are left to the base comparison
                // rather than compared by array.
                return base.Equals(obj);
            }

            var other = (Var_ActiveRadio)obj;

            if (!_radios.Equals(other._radios))
            {
                return false;
            }

            return true;
        }

        public static bool operator == (Var_ActiveRadio a, Var_ActiveRadio b)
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

            // If b is null, Equals returns false at its first check.
            return a.Equals(b);
        }

        public static bool operator != (Var_ActiveRadio a, Var_ActiveRadio b)
        {
            return !(a == b);
        }

        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                _radios.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// On failure, Parsed is set to Failed before the exception is rethrown, so the status
        /// reflects the last attempt.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                Globals.UnPack<TArray<LinkTypeWrap>>(reader, out _radios);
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
