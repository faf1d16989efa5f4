using System;
using Brimeto.Types.Devices;
using Brimeto.Types;
using System.IO;

namespace DeviceMessages
{
	/// <summary>
	/// This variable type is depricated. It has been replaced by DualValueVariable (Variable ID 0xE04). 
	/// </summary>
    [VariableAttribute]
    [Obsolete]
    class LegacyPairVariable : VariableType
    {
        /// <summary>
        /// The field layout is the same as DualValueVariable, but the record is sent under its own
        /// ID, 0x0e09.
        /// </summary>
        private PositionPair ha; //!< Horizontal angle of dynamic point
        private PositionPair va; //!< Vertical angle of dynamic point

        public const ushort LegacyPairVariableId = 0x0e09;

        public LegacyPairVariable()
        {
            ha = new PositionPair();
            va = new PositionPair();
        }

        public LegacyPairVariable(PositionPair ha, PositionPair va)
        {
            this.ha = ha;
            this.va = va;
        }
        /// <summary>
        /// A constant hash keeps it consistent with Equals, which compares settable fields.
        /// </summary>
        public override int GetHashCode()
        {
            return 0;
        }

        public override bool Equals(object obj)
        {
            if (obj == null)
                return false;

            // A different runtime type is handed to base equality.
            if (obj.GetType() != typeof(LegacyPairVariable))
                return base.Equals(obj);

            LegacyPairVariable lhs = (LegacyPairVariable)obj;

            if (!(this.ha.Equals(lhs.ha)))
                return false;

            if (!(this.va.Equals(lhs.va)))
                return false;

            return true;
        }

        public static bool operator ==(LegacyPairVariable a, LegacyPairVariable b)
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

        public static bool operator !=(LegacyPairVariable a, LegacyPairVariable b)
        {
            return !(a == b);
        }

        /// <summary>
        /// The horizontal pair goes first and the vertical pair second, matching the read order in
        /// ParseBinaryStream.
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
        /// <summary>
        /// The count argument is ignored. The two PositionPair values are read back to back in
        /// write order.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // convert bits to PositionPair class
                Globals.UnPack<PositionPair>(reader, out ha);

                // convert bits to PositionPair class
                Globals.UnPack<PositionPair>(reader, out va);

                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Parsed records ERROR before rethrowing, so ha may already be replaced while va
                // is not.
                Parsed = ParsedStatus.Failed;
                throw;
            } // end of try catch block
        }

        public override ushort Variable_Id
        {
            get { return LegacyPairVariableId; }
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

        public PositionPair Vertical
        {
            get { return va; }
            set { va = value; }
        }
    }
}
