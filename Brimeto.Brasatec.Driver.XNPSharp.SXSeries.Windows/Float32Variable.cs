namespace DeviceMessages
{
    using System;
    using System.IO;
    using Brimeto.Types;
    using Brimeto.Types.Devices;

    /// <summary>
    /// Data response of SMD.
    /// VariableId = 1284, CategoryId = 1, FuncInterfaceId = 5.
    /// </summary>
    [Variable]
    internal class Float32Variable : VariableType
    {
        private TD32 m_adVoltage;

        /// <summary>
        /// Defines the variableId.
        /// </summary>
        public const ushort VariableIdCode = 1284;

        /// <summary>
        /// Initializes a new instance of the Float32Variable class.
        /// </summary>
        public Float32Variable()
        {
            // Unlike the other message classes, the default reading uses the parameterless TD32
            // constructor rather than an explicit zero.
            m_adVoltage = new TD32();
        }

        /// <summary>
        /// Initializes a new instance of the Float32Variable class with specific values.
        /// </summary>
        public Float32Variable(TD32 value)
        {
            m_adVoltage = value;
        }

        /// <summary>
        /// Gets or sets the Value.
        /// </summary>
        public TD32 Value
        {
            get { return m_adVoltage; }
            set { m_adVoltage = value; }
        }

        /// <summary>
        /// Gets the unique ID for the class type.
        /// </summary>
        public override ushort Variable_Id
        {
            // This value repeats VariableIdCode, and the two must be changed together.
            get { return 1284; }
        }

        /// <summary>
        /// Gets the category ID for the class type.
        /// </summary>
        public override ushort Category
        {
            // The category and interface ids match those of OneWireSmdVariable; only the variable
            // id tells the two apart.
            get { return 1; }
        }

        /// <summary>
        /// Gets the function interface id for the class type.
        /// </summary>
        public override byte Func_InterfaceId
        {
            get { return 5; }
        }

        /// <summary>
        /// Serves as a hash function for this type.
        /// </summary>
        /// <returns>
        /// An int that is the hash code for this type.
        /// </returns>
        public override int GetHashCode()
        {
            // Every instance returns the same hash, which stays consistent with Equals whatever
            // the reading holds.
            int result = 0;
            return result;
        }

        /// <summary>
        /// Determines whether the specified object is equal to this instance.
        /// </summary>
        /// <param name="obj"> The object to compare. </param>
        /// <returns>
        /// A boolean that indicates whether the specified object equals this instance.
        /// </returns>
        public override bool Equals(object obj)
        {
            if (obj == null)
            {
                return false;
            }

            // Only the exact type is compared by value; any other type falls through to the base
            // comparison.
            if (obj.GetType() != typeof(Float32Variable))
            {
                return base.Equals(obj);
            }

            Float32Variable other = (Float32Variable)obj;
            {
                // Equality depends entirely on TD32.Equals for the single reading.
                if (!this.m_adVoltage.Equals(other.m_adVoltage))
                {
                    return false;
                }
            }

            return true;
        }

        /// <summary>
        /// Equality operator compare function.
        /// </summary>
        /// <param name="a"> The first operand. </param>
        /// <param name="b"> The second operand. </param>
        /// <returns>
        /// Boolean result of comparison.
        /// </returns>
        public static bool operator ==(Float32Variable a, Float32Variable b)
        {
            // special case null checks
            if (object.ReferenceEquals(a, null))
            {
                // Two null references are equal, and a null reference never equals an instance.
                return object.ReferenceEquals(b, null);
            }

            return a.Equals(b);
        }

        /// <summary>
        /// Not-Equality operator compare function.
        /// </summary>
        /// <param name="a"> The first operand. </param>
        /// <param name="b"> The second operand. </param>
        /// <returns>
        /// Boolean result of compare.
        /// </returns>
        public static bool operator !=(Float32Variable a, Float32Variable b)
        {
            return !(a == b);
        }

        /// <summary>
        /// Packs the current object to its binary representation.
        /// </summary>
        /// <param name="writer"> The binary writer used to write data out. </param>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // The message body is the single reading, with nothing before or after it.
                this.m_adVoltage.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// Unpacks the current object from its binary representation.
        /// </summary>
        /// <param name="reader"> The binary reader containing the packed representation. </param>
        /// <param name="count"> Maximum number of bytes to parse from the reader stream. </param>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // Parsed becomes Ok only if the reading unpacks without an exception; otherwise it
                // is set to Error and the exception is rethrown.
                Globals.UnPack(reader, out this.m_adVoltage);
                this.Parsed = Brimeto.Types.ParsedStatus.Complete;
            }
            catch (Exception)
            {
                this.Parsed = Brimeto.Types.ParsedStatus.Failed;
                throw;
            }
        }
    }
}
