using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    /// <summary>
    ///     The analog gain used in the imager.
    /// </summary>
    [Data()]
    internal class RgbGain : DeviceValueType
    {
        #region Fields
        /// <summary>
        /// The three channels are written and read in the order red, green, blue. This order is the
        /// wire layout, so ToBinaryStream and ParseBinaryStream must keep it the same.
        /// </summary>
        private TD64 _Red;
        private TD64 _Green;
        private TD64 _Blue;
        /// <summary>
        ///     Type Id of RgbGain
        /// </summary>
        public const UInt16 TypeCode = 6931;
        #endregion
        #region Ctor
        /// <summary>
        ///     Constructs a new instance of the <see cref="RgbGain" />.
        /// </summary>
        public RgbGain()
        {
            // A default instance starts at unit gain, 1.0 on every channel, not at zero.
            _Red = new TD64(1.0);
            _Green = new TD64(1.0);
            _Blue = new TD64(1.0);
        }

        /// <summary>
        ///     Constructs a new instance of the <see cref="RgbGain" />.
        /// </summary>
        /// <param name="red">Red gain</param>
        /// <param name="green">Green gain</param>
        /// <param name="blue">Blue gain</param>
        public RgbGain(TD64 red, TD64 green, TD64 blue)
        {
            _Red = red;
            _Green = green;
            _Blue = blue;
        }

        #endregion

        #region Properties
        /// <summary>
        ///     Red analog gain
        /// </summary>
        public TD64 Red
        {
            get { return _Red; }
            set { _Red = value; }
        }

        /// <summary>
        ///     Green analog gain
        /// </summary>
        public TD64 Green
        {
            get { return _Green; }
            set { _Green = value; }
        }

        /// <summary>
        ///     Blue analog gain
        /// </summary>
        public TD64 Blue
        {
            get { return _Blue; }
            set { _Blue = value; }
        }

        /// <summary>
        /// Gets the type id.
        /// </summary>
        /// <value>
        /// The type id.
        /// </value>
        public override UInt16 Type_Id
        {
            get { return TypeCode; }
        }
        #endregion


        /// <summary>
        /// Returns a hash code for this instance.
        /// </summary>
        /// <returns>
        /// A hash code for this instance, suitable for use in hashing algorithms and data structures like a hash table. 
        /// </returns>
        public override int GetHashCode()
        {
            // Every instance returns the same hash, so hash-based collections put all of them in
            // one bucket. The result still agrees with Equals, which compares mutable fields that
            // can change while the object sits in a collection.
            return 0;
        }

        /// <summary>
        /// Determines whether the specified <see cref="object" />, is equal to this instance.
        /// </summary>
        /// <param name="obj">The <see cref="object" /> to compare with this instance.</param>
        /// <returns>
        ///   <c>true</c> if the specified <see cref="object" /> is equal to this instance; otherwise, <c>false</c>.
        /// </returns>
        public override bool Equals(object obj)
        {
            if (obj == null)
            {
                return false;
            }
            // The check needs the exact type, so an instance of a derived class is never compared
            // by channels. It falls back to the base comparison instead.
            if (obj.GetType() != typeof(RgbGain))
            {
                return base.Equals(obj);
            }

            RgbGain a = (RgbGain)obj;
            // Two instances are equal only when all three channel values compare equal. The first
            // mismatch returns false without checking the rest.
            if (!Red.Equals(a.Red))
            {
                return false;
            }
            if (!Green.Equals(a.Green))
            {
                return false;
            }
            if (!Blue.Equals(a.Blue))
            {
                return false;
            }
            return true;
        }

        /// <summary>
        /// Implements the operator !=.
        /// </summary>
        /// <param name="a">The left side</param>
        /// <param name="b">The right side</param>
        /// <returns>The result of the operator.</returns>
        public static bool operator !=(RgbGain a, RgbGain b)
        {
            return !(a == b);
        }

        /// <summary>
        /// Implements the operator ==.
        /// </summary>
        /// <param name="a">The a.</param>
        /// <param name="b">The b.</param>
        /// <returns>The result of the operator.</returns>
        public static bool operator ==(RgbGain a, RgbGain b)
        {
            // Two null operands count as equal, and exactly one null operand counts as not equal.
            // Equals is only called when both sides are non-null, which avoids a null dereference
            // on the left side.
            if ((a as object) == null || (b as object) == null)
            {
                return (a as object) == null && (b as object) == null;
            }
            return a.Equals(b);
        }

        /// <summary>
        /// Writes to binary stream.
        /// </summary>
        /// <param name="writer">The <see cref="BinaryWriter"/> to use when writing.</param>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // This must mirror ParseBinaryStream field for field. Any reordering or added
                // field changes the message layout on both sides.
                this._Red.ToBinaryStream(writer);
                this._Green.ToBinaryStream(writer);
                this._Blue.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                // Writer failures reach the caller unchanged. Bytes already written for earlier
                // channels stay in the stream.
                throw;
            }
        }

        /// <summary>
        /// Parses from binary stream.
        /// </summary>
        /// <param name="reader">The <see cref="BinaryReader"/> to use when reading.</param>
        /// <param name="count">The count of bytes to use when reading.</param>
        public override void ParseBinaryStream(BinaryReader reader, Int32 count)
        {
            try
            {
                // Each channel is unpacked straight into its field. If a later read throws, the
                // channels read before it have already been replaced.
                Globals.UnPack<TD64>(reader, out this._Red);
                Globals.UnPack<TD64>(reader, out this._Green);
                Globals.UnPack<TD64>(reader, out this._Blue);
                // Parsed becomes Success only after all three channels have been read.
                base.Parsed = ParsedStatus.Complete;
                return;
            }
            catch (System.Exception)
            {
                // On any read failure, Parsed is marked Failed and the exception is rethrown, so
                // callers see both the status and the error.
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
