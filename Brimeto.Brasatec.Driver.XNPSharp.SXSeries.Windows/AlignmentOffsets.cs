namespace DeviceMessages
{
    using System;
    using System.IO;
    using Brimeto.Types;
    using Brimeto.Types.Devices;

    /// <summary>
    /// TypeId = 1025.
    /// </summary>
    [Data]
    internal class AlignmentOffsets : DeviceValueType
    {
        /// <summary>
        /// Defines the type_id.
        /// </summary>
        public const ushort TypeIdCode = 1025;
        /// <summary>
        /// The sighting offset is written before the trunnion offset, and ParseBinaryStream must
        /// read them in the same order.
        /// </summary>
        private TD64 m_sightingOffset;
        private TD64 m_trunnionOffset;

        /// <summary>
        /// Initializes a new instance of the AlignmentOffsets class.
        /// </summary>
        public AlignmentOffsets()
        {
            // Both offsets default to zero.
            m_sightingOffset = new TD64(0d);
            m_trunnionOffset = new TD64(0d);
        }

        /// <summary>
        /// Initializes a new instance of the AlignmentOffsets class with specific values.
        /// </summary>
        public AlignmentOffsets(TD64 sightingOffset, TD64 trunnionOffset)
        {
            // The values are stored as given, with no range check.
            m_sightingOffset = sightingOffset;
            m_trunnionOffset = trunnionOffset;
        }

        /// <summary>
        /// Gets or sets the SightingOffset.
        /// </summary>
        public TD64 SightingOffset
        {
            get { return m_sightingOffset; }
            set { m_sightingOffset = value; }
        }

        /// <summary>
        /// Gets or sets the TrunnionOffset.
        /// </summary>
        public TD64 TrunnionOffset
        {
            get { return m_trunnionOffset; }
            set { m_trunnionOffset = value; }
        }

        /// <summary>
        /// Gets the unique ID for the class type.
        /// </summary>
        public override ushort Type_Id
        {
            // This value repeats TypeIdCode, and the two must be changed together.
            get { return 1025; }
        }

        /// <summary>
        /// Serves as a hash function for this type.
        /// </summary>
        /// <returns>
        /// An int that is the hash code for this type.
        /// </returns>
        public override int GetHashCode()
        {
            // Every instance returns the same hash, which stays consistent with Equals across all
            // field values.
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

            // Only the exact type is compared by value, so a SightingCalibration holding the same
            // two offsets is never equal to an AlignmentOffsets here.
            if (obj.GetType() != typeof(AlignmentOffsets))
            {
                return base.Equals(obj);
            }

            AlignmentOffsets other = (AlignmentOffsets)obj;
            {
                // Both offsets must match; the first mismatch ends the comparison.
                if (!this.m_sightingOffset.Equals(other.m_sightingOffset))
                {
                    return false;
                }

                if (!this.m_trunnionOffset.Equals(other.m_trunnionOffset))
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
        public static bool operator ==(AlignmentOffsets a, AlignmentOffsets b)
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
        public static bool operator !=(AlignmentOffsets a, AlignmentOffsets b)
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
                // Both values share one wire type and carry no tag, so swapping these lines swaps
                // the meaning on the wire without any error.
                this.m_sightingOffset.ToBinaryStream(writer);
                this.m_trunnionOffset.ToBinaryStream(writer);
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
                // The read order must mirror ToBinaryStream, sighting offset first and trunnion
                // offset second.
                Globals.UnPack(reader, out this.m_sightingOffset);
                Globals.UnPack(reader, out this.m_trunnionOffset);

                // Parsed becomes Ok only after both offsets are read; on failure it is set to
                // Error and the exception is rethrown.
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
