namespace DeviceMessages
{
    using System;
    using System.IO;
    using Brimeto.Types;
    using Brimeto.Types.Devices;

    /// <summary>
    /// Variable containing SMD One Wire response.
    /// VariableId = 1283, CategoryId = 1, FuncInterfaceId = 5.
    /// </summary>
    [Variable]
    internal class OneWireSmdVariable : VariableType
    {
        /// <summary>
        /// The field order here matches the order ToBinaryStream writes and ParseBinaryStream
        /// reads, so any field added or moved must change both methods in step.
        /// </summary>
        private TU32 m_ctlOneWireIdLow;
        private TU32 m_ctlOneWireIdHigh;
        private TD32 m_minVoltage;
        private TD32 m_maxVoltage;
        private TU32 m_ignoreWarmUpPulseCount;

        /// <summary>
        /// Defines the variableId.
        /// </summary>
        public const ushort VariableIdCode = 1283;

        /// <summary>
        /// Initializes a new instance of the OneWireSmdVariable class.
        /// </summary>
        public OneWireSmdVariable()
        {
            // A default instance holds zero in every field, so it equals any other default
            // instance under Equals.
            m_ctlOneWireIdLow = new TU32(0u);
            m_ctlOneWireIdHigh = new TU32(0u);
            m_minVoltage = new TD32(0f);
            m_maxVoltage = new TD32(0f);
            m_ignoreWarmUpPulseCount = new TU32(0u);
        }

        /// <summary>
        /// Initializes a new instance of the OneWireSmdVariable class with specific values.
        /// </summary>
        public OneWireSmdVariable(TU32 ctlOneWireIdLow, TU32 ctlOneWireIdHigh, TD32 smdMinVoltage, TD32 smdMaxVoltage, TU32 ignoreWarmUpPulseCount)
        {
            // The arguments are stored as given, with no check of order or range, so a minimum
            // voltage above the maximum is accepted.
            m_ctlOneWireIdLow = ctlOneWireIdLow;
            m_ctlOneWireIdHigh = ctlOneWireIdHigh;
            m_minVoltage = smdMinVoltage;
            m_maxVoltage = smdMaxVoltage;
            m_ignoreWarmUpPulseCount = ignoreWarmUpPulseCount;
        }

        /// <summary>
        /// Gets or sets the CtlOneWireIdLow.
        /// </summary>
        public TU32 CtlOneWireIdLow
        {
            get { return m_ctlOneWireIdLow; }
            set { m_ctlOneWireIdLow = value; }
        }

        /// <summary>
        /// Gets or sets the CtlOneWireIdHigh.
        /// </summary>
        public TU32 CtlOneWireIdHigh
        {
            get { return m_ctlOneWireIdHigh; }
            set { m_ctlOneWireIdHigh = value; }
        }

        /// <summary>
        /// Gets or sets the SmdMinVoltage.
        /// </summary>
        public TD32 SmdMinVoltage
        {
            get { return m_minVoltage; }
            set { m_minVoltage = value; }
        }

        /// <summary>
        /// Gets or sets the SmdMaxVoltage.
        /// </summary>
        public TD32 SmdMaxVoltage
        {
            get { return m_maxVoltage; }
            set { m_maxVoltage = value; }
        }

        /// <summary>
        /// Gets or sets the IgnoreWarmUpPulseCount.
        /// </summary>
        public TU32 IgnoreWarmUpPulseCount
        {
            get { return m_ignoreWarmUpPulseCount; }
            set { m_ignoreWarmUpPulseCount = value; }
        }

        /// <summary>
        /// Gets the unique ID for the class type.
        /// </summary>
        public override ushort Variable_Id
        {
            // This value repeats VariableIdCode, and the two must be changed together.
            get { return 1283; }
        }

        /// <summary>
        /// Gets the category ID for the class type.
        /// </summary>
        public override ushort Category
        {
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
            // Every instance returns the same hash, so field changes never alter the hash of an
            // instance already held in a dictionary or set; the cost is that all instances share
            // one bucket.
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

            // Only the exact type is compared field by field; a subclass or any other type falls
            // through to the base comparison.
            if (obj.GetType() != typeof(OneWireSmdVariable))
            {
                return base.Equals(obj);
            }

            OneWireSmdVariable other = (OneWireSmdVariable)obj;
            {
                // Fields are compared in declaration order, and the first mismatch ends the
                // comparison.
                if (!this.m_ctlOneWireIdLow.Equals(other.m_ctlOneWireIdLow))
                {
                    return false;
                }

                if (!this.m_ctlOneWireIdHigh.Equals(other.m_ctlOneWireIdHigh))
                {
                    return false;
                }

                if (!this.m_minVoltage.Equals(other.m_minVoltage))
                {
                    return false;
                }

                if (!this.m_maxVoltage.Equals(other.m_maxVoltage))
                {
                    return false;
                }

                if (!this.m_ignoreWarmUpPulseCount.Equals(other.m_ignoreWarmUpPulseCount))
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
        public static bool operator ==(OneWireSmdVariable a, OneWireSmdVariable b)
        {
            // special case null checks
            if (object.ReferenceEquals(a, null))
            {
                // Two null references are equal, and a null reference never equals an instance.
                return object.ReferenceEquals(b, null);
            }

            // A null right operand reaches Equals, which returns false for it.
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
        public static bool operator !=(OneWireSmdVariable a, OneWireSmdVariable b)
        {
            return !(a == b);
        }

        /// <summary>
        /// Packs the current object to its binary representation.
        /// </summary>
        /// <param name="writer"> The binary writer used to write data out. </param>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            // The five fields are written back to back in a fixed order with no tag or length
            // between them, so the reader must consume them in exactly this sequence.
            try
            {
                this.m_ctlOneWireIdLow.ToBinaryStream(writer);
                this.m_ctlOneWireIdHigh.ToBinaryStream(writer);
                this.m_minVoltage.ToBinaryStream(writer);
                this.m_maxVoltage.ToBinaryStream(writer);
                this.m_ignoreWarmUpPulseCount.ToBinaryStream(writer);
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
                // The read order must mirror ToBinaryStream; swapping two lines would silently
                // exchange values of the same wire type, such as the two identifier halves or the
                // two voltages.
                Globals.UnPack(reader, out this.m_ctlOneWireIdLow);
                Globals.UnPack(reader, out this.m_ctlOneWireIdHigh);
                Globals.UnPack(reader, out this.m_minVoltage);
                Globals.UnPack(reader, out this.m_maxVoltage);
                Globals.UnPack(reader, out this.m_ignoreWarmUpPulseCount);
                // Parsed becomes Ok only after all five fields are read.
                this.Parsed = Brimeto.Types.ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // On failure, fields read before the error keep their new values and Parsed is set
                // to Error before the exception is rethrown.
                this.Parsed = Brimeto.Types.ParsedStatus.Failed;
                throw;
            }
        }
    }
}
