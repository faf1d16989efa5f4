/*
 * Holds one device variable, Id 6944, whose whole payload is a single TArray of RegisterDataValue
 * entries. ToBinaryStream hands the array to TArray's own writer, and ParseBinaryStream replaces
 * the array with one unpacked from the reader, then records success or failure in the inherited
 * Parsed status. Equality is decided by comparing the arrays. The Variable_Id, Category and
 * Func_InterfaceId overrides return fixed values, so every instance reports the same identity to
 * the base type.
 */
namespace DeviceMessages
{
    [Brimeto.Types.Variable]
    internal class DataRegisterPairsVariable6944 : Brimeto.Types.Devices.VariableType
    {
        /// <summary>
        /// The only state; the default constructor starts it as an empty TArray, and the setter and
        /// parsing replace it as a whole.
        /// </summary>
        private Brimeto.Types.TArray<RegisterDataValue> dataRegisterPairs;

        public const ushort Id = 6944;

        public DataRegisterPairsVariable6944()
        {
            this.dataRegisterPairs = new Brimeto.Types.TArray<RegisterDataValue>();
        }

        public DataRegisterPairsVariable6944(Brimeto.Types.TArray<RegisterDataValue> dataRegisterPairs)
        {
            this.dataRegisterPairs = dataRegisterPairs;
        }

        /// <summary>
        /// Both accessors go through TArray's explicit conversions, so callers see a plain
        /// RegisterDataValue array while the field keeps the TArray type that serialisation needs.
        /// </summary>
        public RegisterDataValue[] DataRegisterPairs
        {
            get
            {
                return (RegisterDataValue[])this.dataRegisterPairs;
            }
            set
            {
                this.dataRegisterPairs = (Brimeto.Types.TArray<RegisterDataValue>)value;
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
        /// A constant hash stays consistent with Equals whatever the array holds, because two equal
        /// instances can never hash differently.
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
            // Exact type match: any other type, including a subclass, is passed to the base
            // comparison instead of being compared by array.
            if (obj.GetType() != typeof(DataRegisterPairsVariable6944))
            {
                return base.Equals(obj);
            }
            DataRegisterPairsVariable6944 other = (DataRegisterPairsVariable6944)obj;
            return this.dataRegisterPairs.Equals(other.dataRegisterPairs);
        }

        public static bool operator ==(DataRegisterPairsVariable6944 left, DataRegisterPairsVariable6944 right)
        {
            // Two null references count as equal, and a null left against a non-null right does
            // not; otherwise Equals decides, and it returns false when right is null.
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

        public static bool operator !=(DataRegisterPairsVariable6944 left, DataRegisterPairsVariable6944 right)
        {
            return !(left == right);
        }

        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {
            try
            {
                // Only the array is written, so this layout must match what ParseBinaryStream
                // unpacks.
                this.dataRegisterPairs.ToBinaryStream(writer);
            }
            catch (System.Exception)
            {
                throw;
            }
        }

        public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
        {
            try
            {
                // Parsed becomes Complete only after the unpack returns; if any exception is
                // thrown it is set to Failed and the exception is rethrown unchanged.
                Brimeto.Types.Globals.UnPack<Brimeto.Types.TArray<RegisterDataValue>>(reader, out this.dataRegisterPairs);
                base.Parsed = Brimeto.Types.ParsedStatus.Complete;
            }
            catch (System.Exception)
            {
                base.Parsed = Brimeto.Types.ParsedStatus.Failed;
                throw;
            }
        }
    }
}
