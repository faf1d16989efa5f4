/*
 * Carries a horizontal and a vertical PositionPair under variable ID DualValueVariableId, category
 * 1 and interface 14. ToBinaryStream emits the horizontal pair and then the vertical pair, each
 * through PositionPair's own serializer. Equality needs both pairs to match, and the == operator
 * handles null and identical references before deferring to Equals.
 */
using System;
using Brimeto.Types.Devices;
using Brimeto.Types;
using System.IO;

namespace DeviceMessages
{
    [VariableAttribute]
    class DualValueVariable : VariableType
    {
        private PositionPair ha; //!< Horizontal angle of dynamic point
        private PositionPair va; //!< Vertical angle of dynamic point

        public const ushort DualValueVariableId = 0x0e04;

        public DualValueVariable()
        {
            // Both pairs are created here so neither Equals nor ToBinaryStream meets an unset pair
            // on a fresh instance.
            ha = new PositionPair();
            va = new PositionPair();
        }

        public DualValueVariable(PositionPair ha, PositionPair va)
        {
            this.ha = ha;
            this.va = va;
        }
        public override int GetHashCode()
        {
            // The fixed hash of 0 means any two instances that Equals accepts also share a hash
            // code.
            return 0;
        }

        public override bool Equals(object obj)
        {
            if (obj == null)
                return false;

            // Objects of another exact type skip the pair comparison and go to the base class's
            // Equals.
            if (obj.GetType() != typeof(DualValueVariable))
                return base.Equals(obj);

            DualValueVariable lhs = (DualValueVariable)obj;

            // The horizontal pair is checked first; a mismatch returns false without looking at
            // the vertical pair.
            if (!(this.ha.Equals(lhs.ha)))
                return false;

            if (!(this.va.Equals(lhs.va)))
                return false;

            return true;
        }

        public static bool operator ==(DualValueVariable a, DualValueVariable b)
        {
            // If both are null, or both are same instance, return true.
            if (System.Object.ReferenceEquals(a, b))
            {
                return true;
            }

            // If one is null, but not both, return false.
            if (((object)a == null) || ((object)b == null))
            {
                return false;
            }

            return a.Equals(b);
        }

        public static bool operator !=(DualValueVariable a, DualValueVariable b)
        {
            return !(a == b);
        }

        /// <summary>
        /// Horizontal is always written before vertical, so anything reading this payload must take
        /// the pairs in that order.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // convert your PositionPair class to bits
                ha.ToBinaryStream(writer);

                // convert your PositionPair class to bits
                va.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            } // end of try catch block
        }
        public override ushort Variable_Id
        {
            get { return DualValueVariableId; }
        }

        public override ushort Category
        {
            get { return 1; }
        }

        public override byte Func_InterfaceId
        {
            get { return 14; }
        }

        public PositionPair Horizontal
        {
            get { return ha; }
            set { ha = value; }
        }

        /// <summary>
        /// Setting either property replaces only that pair; the other pair keeps its current value.
        /// </summary>
        public PositionPair Vertical
        {
            get { return va; }
            set { va = value; }
        }
    }
}
