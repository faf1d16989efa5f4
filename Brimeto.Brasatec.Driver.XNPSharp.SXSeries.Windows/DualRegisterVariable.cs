/*
 * Holds variable 6935 as two PositionPair values and writes them to a binary stream; the class is
 * marked obsolete. The constructors and the First and Second properties set the fields directly.
 * ToBinaryStream emits first then second. Equality requires both pairs to match, checked in that
 * order.
 */
using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;
using R = Brimeto.Types.ParsedStatus;
namespace DeviceMessages
{
    [System.Obsolete]
    [Variable]
    internal class DualRegisterVariable : VariableType
    {
        /// <summary>
        /// Written before second; this field order defines the byte order on the stream.
        /// </summary>
        private PositionPair first;
        private PositionPair second;

        /// <summary>
        /// Fresh instances let ToBinaryStream and Equals work on a default-constructed object.
        /// </summary>
        public DualRegisterVariable()
        {
            first = new PositionPair();
            second = new PositionPair();
        }

        /// <summary>
        /// ha is stored as first and va as second.
        /// </summary>
        public DualRegisterVariable(PositionPair ha, PositionPair va)
        {
            first = ha;
            second = va;
        }

        public PositionPair First
        {
            get
            {
                return first;
            }
            set
            {
                first = value;
            }
        }

        public PositionPair Second
        {
            get
            {
                return second;
            }
            set
            {
                second = value;
            }
        }

        public const ushort VariableIdValue = 6935;

        public override ushort Variable_Id
        {
            get
            {
                return VariableIdValue;
            }
        }

        public override ushort Category
        {
            get
            {
                return 1;
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 27;
            }
        }

        /// <summary>
        /// A single constant for all instances keeps the hash consistent with Equals.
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

            if (obj.GetType() != typeof(DualRegisterVariable))
            {
                return base.Equals(obj);
            }

            var cpuState = (DualRegisterVariable)obj;
            // Returns false as soon as first differs, without checking second.
            if (!first.Equals(cpuState.first))
            {
                return false;
            }

            if (!second.Equals(cpuState.second))
            {
                return false;
            }

            return true;
        }

        /// <summary>
        /// Null on the left is equal only to null on the right. Otherwise Equals handles it, which
        /// rejects null.
        /// </summary>
        public static bool operator ==(DualRegisterVariable a, DualRegisterVariable b)
        {
            if (Object.ReferenceEquals(a, null))
            {
                return Object.ReferenceEquals(b, null);
            }

            return a.Equals(b);
        }

        public static bool operator !=(DualRegisterVariable a, DualRegisterVariable b)
        {
            return !(a == b);
        }

        public override void ToBinaryStream(BinaryWriter writer)
        {
            // First, then second: anything reading this output must follow the same order.
            first.ToBinaryStream(writer);
            second.ToBinaryStream(writer);
        }
    }
}
