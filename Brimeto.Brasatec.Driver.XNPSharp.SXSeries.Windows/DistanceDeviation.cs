/*
 * Holds two TD64 values, distance and across, as a device value type tagged by SerialId. It
 * compares instances by both values and writes and reads them in the same fixed order.
 * ParseBinaryStream records success or failure in the base Parsed status, so a caller can inspect
 * it after a read. ToBinaryStream and ParseBinaryStream must keep the same order for a written
 * value to read back.
 */
using System;
using System.IO;

namespace DeviceMessages
{
    using Brimeto.Types;
    using Brimeto.Types.Devices;

    [Data]
    class DistanceDeviation : DeviceValueType
    {
        #region Fields
        private TD64 distance;
        private TD64 across;
        #endregion

        /// <summary>
        /// Exposed through Type_Id as this type's identifier.
        /// </summary>
        public const ushort SerialId = 11105;

        #region Constructors

        public DistanceDeviation()
        {
            this.distance = new TD64();
            this.across = new TD64();
        }
        public DistanceDeviation(TD64 distance, TD64 across)
        {
            this.distance = distance;
            this.across = across;
        }
        #endregion

        #region Properties

        public TD64 Distance
        {
            get
            {
                return this.distance;
            }
            set
            {
                this.distance = value;
            }
        }
        public TD64 Across
        {
            get
            {
                return this.across;
            }
            set
            {
                this.across = value;
            }
        }
        public override ushort Type_Id
        {
            get { return SerialId; }
        }

        #endregion

        #region Public Methods

        #region object method overrides

        /// <summary>
        /// Returns the same value for every instance, so any two instances that Equals calls equal
        /// share a hash code, even after their properties change.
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
            // Only an exact DistanceDeviation is compared field by field; any other type,
            // including a derived one, goes to the base Equals.
            if (obj.GetType() != typeof(DistanceDeviation))
            {
                return base.Equals(obj);
            }
            DistanceDeviation other = (DistanceDeviation)obj;
            if (!this.distance.Equals(other.distance))
            {
                return false;
            }
            if (!this.across.Equals(other.across))
            {
                return false;
            }
            return true;
        }

        public static bool operator ==(DistanceDeviation a, DistanceDeviation b)
        {
            // The casts to object keep these null checks from calling this operator again. Two
            // nulls compare equal, and a null against a value compares unequal.
            if ((object)a == null || (object)b == null)
                return (object)a == null && (object)b == null;
            return a.Equals(b);
        }

        public static bool operator !=(DistanceDeviation a, DistanceDeviation b)
        {
            return !(a == b);
        }

        #endregion object method overrides

        #region Streaming

        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // distance is written first and across second, the same order ParseBinaryStream
                // reads them in.
                this.distance.ToBinaryStream(writer);
                this.across.ToBinaryStream(writer);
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
                Globals.UnPack<TD64>(reader, out this.distance);
                Globals.UnPack<TD64>(reader, out this.across);
                // Reached only when both reads succeed, so Complete means the whole value was
                // parsed.
                base.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // The exception still reaches the caller after the status is marked.
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
        #endregion Streaming

        #endregion Public Methods
    };
}
