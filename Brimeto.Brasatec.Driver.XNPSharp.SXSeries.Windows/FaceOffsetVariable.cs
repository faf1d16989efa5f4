/*
 * Holds two TD64 offsets, one per face, as a variable identified to the framework by its
 * Variable_Id, Category and Func_InterfaceId constants. ToBinaryStream writes offsetFace1 then
 * offsetFace2, and ParseBinaryStream reads them back in the same order and records the outcome in
 * Parsed, so the two methods must change together. Equality compares the two offsets in order.
 */
using System;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    [Variable]
    internal class FaceOffsetVariable : VariableType
    {
        private TD64 offsetFace1;

        private TD64 offsetFace2;

        public const ushort VariableIdValue = 5645;

        /// <summary>
        /// Both offsets start as TD64 of 0.0, so a new instance holds zero offsets rather than
        /// null.
        /// </summary>
        public FaceOffsetVariable()
        {
            this.offsetFace1 = new TD64(0.0);
            this.offsetFace2 = new TD64(0.0);
        }

        public FaceOffsetVariable(TD64 offsetFace1, TD64 offsetFace2)
        {
            this.offsetFace1 = offsetFace1;
            this.offsetFace2 = offsetFace2;
        }

        public TD64 OffsetFace1
        {
            get
            {
                return this.offsetFace1;
            }
            set
            {
                this.offsetFace1 = value;
            }
        }

        public TD64 OffsetFace2
        {
            get
            {
                return this.offsetFace2;
            }
            set
            {
                this.offsetFace2 = value;
            }
        }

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
                return 8;
            }
        }

        /// <summary>
        /// 22 is the same number that the device definitions pair with the ServoFocus interface.
        /// </summary>
        public override byte Func_InterfaceId
        {
            get
            {
                return 22;
            }
        }

        public override int GetHashCode()
        {
            return 0;
        }

        /// <summary>
        /// Null gives false, and any other exact runtime type goes to base.Equals. Otherwise
        /// offsetFace1 and then offsetFace2 must both match.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (obj == null)
            {
                return false;
            }
            if (obj.GetType() != typeof(FaceOffsetVariable))
            {
                return base.Equals(obj);
            }
            FaceOffsetVariable other = (FaceOffsetVariable)obj;
            if (!this.offsetFace1.Equals(other.offsetFace1))
            {
                return false;
            }
            if (!this.offsetFace2.Equals(other.offsetFace2))
            {
                return false;
            }
            return true;
        }

        /// <summary>
        /// A null left operand equals only another null; otherwise a.Equals(b) decides.
        /// </summary>
        public static bool operator ==(FaceOffsetVariable a, FaceOffsetVariable b)
        {
            if ((object)a == null && (object)b == null)
            {
                return true;
            }
            if ((object)a != null)
            {
                return a.Equals(b);
            }
            return false;
        }

        public static bool operator !=(FaceOffsetVariable a, FaceOffsetVariable b)
        {
            return !(a == b);
        }

        public override void ToBinaryStream(global::System.IO.BinaryWriter writer)
        {
            try
            {
                this.offsetFace1.ToBinaryStream(writer);
                this.offsetFace2.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// Parsed becomes Complete only after both reads succeed. Any exception sets it to Failed
        /// and is then rethrown, so callers see both the status and the error.
        /// </summary>
        public override void ParseBinaryStream(global::System.IO.BinaryReader reader, int count)
        {
            try
            {
                Globals.UnPack<TD64>(reader, out this.offsetFace1);
                Globals.UnPack<TD64>(reader, out this.offsetFace2);
                base.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
