/*
 * Holds variable 6936 as two PositionPair values and moves them to and from a binary stream; the
 * class is marked obsolete. The constructors and the First and Second properties set the two
 * fields directly. ToBinaryStream writes first then second, and ParseBinaryStream reads them back
 * in that same order, so swapping either side would swap the fields. Parsed becomes Complete only
 * after both reads succeed; otherwise it becomes Failed and the exception is rethrown. Equality
 * needs both pairs to match.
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
    internal class DualRegisterStatusVariable : VariableType
    {
        /// <summary>
        /// Always written and read before second; the field order is the wire order.
        /// </summary>
        private PositionPair first;
        private PositionPair second;

        /// <summary>
        /// Both fields start as new instances, so writing or comparing works before any parse.
        /// </summary>
        public DualRegisterStatusVariable()
        {
            first = new PositionPair();
            second = new PositionPair();
        }

        /// <summary>
        /// ha becomes first and va becomes second, so callers must pass them in wire order.
        /// </summary>
        public DualRegisterStatusVariable(PositionPair ha, PositionPair va)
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

        public const ushort VariableIdValue = 6936;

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
        /// Every instance shares this hash, which stays consistent with Equals for any field
        /// values.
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

            if (obj.GetType() != typeof(DualRegisterStatusVariable))
            {
                return base.Equals(obj);
            }

            var cpuState = (DualRegisterStatusVariable)obj;
            // Compares first before second, and second is skipped once first differs.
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
        /// A null left side equals only a null right side. Otherwise Equals decides, which returns
        /// false for null.
        /// </summary>
        public static bool operator ==(DualRegisterStatusVariable a, DualRegisterStatusVariable b)
        {
            if (Object.ReferenceEquals(a, null))
            {
                return Object.ReferenceEquals(b, null);
            }

            return a.Equals(b);
        }

        public static bool operator !=(DualRegisterStatusVariable a, DualRegisterStatusVariable b)
        {
            return !(a == b);
        }

        public override void ToBinaryStream(BinaryWriter writer)
        {
            first.ToBinaryStream(writer);
            second.ToBinaryStream(writer);
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // Reads in the same order ToBinaryStream writes. If the second read fails, first
                // already holds the new value.
                Globals.UnPack<PositionPair>(reader, out first);
                Globals.UnPack<PositionPair>(reader, out second);
                Parsed = R.Complete;
            }
            catch (Exception)
            {
                // Failed is recorded even when only the second read failed, then the exception is
                // rethrown.
                Parsed = R.Failed;
                throw;
            }
        }
    }
}
