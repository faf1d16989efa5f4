/*
 * Holds a single LinkTypes enum value as a supervisor variable and serializes it through the
 * CalrivoSerializeRoot enum helpers. WriteEnum and ReadEnum must stay paired so the value is
 * written and read with the same width. Equality compares the enum value, the hash is constant,
 * and ParseBinaryStream reports its outcome through Parsed.
 */
using System;
using System.IO;

using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.Supervisor
{
    [Variable]
    class Var_ActiveRadioFallback : VariableType
    {
        public const UInt16 VariableId = 65298;   // 0xFF12

        /// <summary>
        /// Without an argument, the value is LinkTypes.Any. Unlike the array variables, there is no
        /// reference field here that could be null.
        /// </summary>
        public Var_ActiveRadioFallback ()
        {
            Radio = LinkTypes.Any;
        }

        public Var_ActiveRadioFallback (LinkTypes radio)
        {
            Radio = radio;
        }

        public LinkTypes Radio { get; set; }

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

            if (obj.GetType () != typeof (Var_ActiveRadioFallback))
            {
                return base.Equals(obj);
            }

            var other = (Var_ActiveRadioFallback)obj;

            // Compares enum values directly. Because LinkTypes is a value type, there is no null
            // case at this point.
            if (!this.Radio.Equals(other.Radio))
            {
                return false;
            }

            return true;
        }

        public static bool operator == (Var_ActiveRadioFallback a, Var_ActiveRadioFallback b)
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

            // A non-null left operand with a null right operand gives false through the null check
            // in Equals.
            return a.Equals(b);
        }

        public static bool operator != (Var_ActiveRadioFallback a, Var_ActiveRadioFallback b)
        {
            return !(a == b);
        }

        public override void ToBinaryStream (BinaryWriter writer)
        {
            try
            {
                // The enum goes through CalrivoSerializeRoot, so its wire width is set there, not by
                // LinkTypes' underlying type.
                CalrivoSerializeRoot.WriteEnum<LinkTypes>(Radio, writer);
            }
            catch(Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// Reads with the same helper that ToBinaryStream writes with. The cast itself does not
        /// restrict the value to named LinkTypes members.
        /// </summary>
        public override void ParseBinaryStream (BinaryReader reader, int count)
        {
            try
            {
                Radio = (LinkTypes)CalrivoSerializeRoot.ReadEnum<LinkTypes>(reader);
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
