/*
 * Represents device variable 6950, a set of three signed offsets for red, green and blue, each
 * held as a TS32. ToBinaryStream writes the three values in red, green, blue order, and
 * ParseBinaryStream reads them back in the same order before setting the inherited Parsed status,
 * so the two methods must keep matching orders. Equals compares the three offsets field by field.
 * The class is marked obsolete, so the compiler warns wherever it is used; it reports the same
 * Category and Func_InterfaceId as the register-pair variables 6944 to 6949.
 */
using Brimeto.Types;
using System.IO;
using Brimeto.Types.Devices;
using System;

namespace DeviceMessages
{
    [Brimeto.Types.Variable]
    [System.Obsolete]
    internal class RgbOffsetVariable6950 : VariableType
    {
        /// <summary>
        /// The three offsets are independent values; the default constructor sets each of them to a
        /// TS32 of 0.
        /// </summary>
        private TS32 offsetRed;

        private TS32 offsetGreen;

        private TS32 offsetBlue;

        public const ushort Id = 6950;

        public RgbOffsetVariable6950()
        {
            this.offsetRed = new TS32(0);
            this.offsetGreen = new TS32(0);
            this.offsetBlue = new TS32(0);
        }

        /// <summary>
        /// Arguments are stored exactly as given, in the same red, green, blue order used on the
        /// wire.
        /// </summary>
        public RgbOffsetVariable6950(TS32 offsetRed, TS32 offsetGreen, TS32 offsetBlue)
        {
            this.offsetRed = offsetRed;
            this.offsetGreen = offsetGreen;
            this.offsetBlue = offsetBlue;
        }

        public TS32 OffsetRed
        {
            get
            {
                return this.offsetRed;
            }
            set
            {
                this.offsetRed = value;
            }
        }

        public TS32 OffsetGreen
        {
            get
            {
                return this.offsetGreen;
            }
            set
            {
                this.offsetGreen = value;
            }
        }

        public TS32 OffsetBlue
        {
            get
            {
                return this.offsetBlue;
            }
            set
            {
                this.offsetBlue = value;
            }
        }

        public override ushort Variable_Id
        {
            get
            {
                return Id;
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
        /// A constant hash keeps hashing consistent with Equals whatever the offsets are.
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
            // Only an object of exactly this class is compared offset by offset; any other type,
            // including a subclass, is passed to base.Equals.
            if (obj.GetType() != typeof(RgbOffsetVariable6950))
            {
                return base.Equals(obj);
            }
            RgbOffsetVariable6950 other = (RgbOffsetVariable6950)obj;
            // Red is checked first, then green, then blue, and the method returns false at the
            // first mismatch; each check uses TS32's Equals(object).
            if (!this.offsetRed.Equals((object)other.offsetRed))
            {
                return false;
            }
            if (!this.offsetGreen.Equals((object)other.offsetGreen))
            {
                return false;
            }
            return this.offsetBlue.Equals((object)other.offsetBlue);
        }

        public static bool operator ==(RgbOffsetVariable6950 left, RgbOffsetVariable6950 right)
        {
            // Both null is equal, left null alone is unequal, and otherwise Equals decides, giving
            // false when right is null.
            if ((object)left == null && (object)right == null)
            {
                return true;
            }
            if ((object)left == null)
            {
                return false;
            }
            return left.Equals((object)right);
        }

        public static bool operator !=(RgbOffsetVariable6950 left, RgbOffsetVariable6950 right)
        {
            return !(left == right);
        }

        /// <summary>
        /// Each offset is written through its DeviceValueType form in red, green, blue order;
        /// ParseBinaryStream reads them back in that same sequence.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                ((DeviceValueType)this.offsetRed).ToBinaryStream(writer);
                ((DeviceValueType)this.offsetGreen).ToBinaryStream(writer);
                ((DeviceValueType)this.offsetBlue).ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            }
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // Must follow the write order exactly, because the three values are read back to
                // back with nothing to tell them apart.
                Globals.UnPack<TS32>(reader, out this.offsetRed);
                Globals.UnPack<TS32>(reader, out this.offsetGreen);
                Globals.UnPack<TS32>(reader, out this.offsetBlue);
                base.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // A failure while reading any of the three offsets marks the variable Failed and
                // rethrows the exception to the caller.
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
