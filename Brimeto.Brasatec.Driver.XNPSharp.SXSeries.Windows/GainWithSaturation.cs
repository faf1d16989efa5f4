using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    /// <summary>
    /// Gets or sets the analog levels and saturation.
    /// </summary>
    [Data()]
    internal class GainWithSaturation : DeviceValueType
    {
        #region Fields
        /// <summary>
        /// The gain goes on the wire before the saturation, as its three channel values only,
        /// followed by the saturation value.
        /// </summary>
        private RgbGain _Gain;
        private TS32 _Saturation;

        /// <summary>
        ///     Type Id of GainWithSaturation
        /// </summary>
        public const UInt16 TypeCode = 6932;
        #endregion

        #region Ctor
        /// <summary>
        /// Initializes a new instance of the <see cref="GainWithSaturation"/> class.
        /// </summary>
        public GainWithSaturation()
        {
            // By default the gain is unit gain on all channels, and the saturation is the default
            // TS32.
            this._Gain = new RgbGain();

            this._Saturation = new TS32();

        }

        /// <summary>
        /// Initializes a new instance of the <see cref="GainWithSaturation" /> class.
        /// </summary>
        /// <param name="gain">The gain.</param>
        /// <param name="saturation">The saturation.</param>
        public GainWithSaturation(RgbGain gain, TS32 saturation)
        {
            // The gain is stored as given, with no copy. A null gain makes Equals and
            // ToBinaryStream throw, so callers must pass a non-null instance. Changes made through
            // the caller's reference also show up here.
            this._Gain = gain;

            this._Saturation = saturation;
        }
        #endregion

        #region Properties
        /// <summary>
        /// Gets or sets the gain.
        /// </summary>
        /// <value>
        /// The gain.
        /// </value>
        public RgbGain Gain
        {
            get { return _Gain; }
            set { _Gain = value; }
        }

        /// <summary>
        /// Sets or gets the saturation value.
        /// </summary>
        public TS32 Saturation
        {
            get { return _Saturation; }
            set { _Saturation = value; }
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
            // All instances share one hash code, as in RgbGain, which keeps it consistent with
            // Equals.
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
            // Only the exact type is compared by value. Derived types and other types use the base
            // comparison.
            if (obj.GetType() != typeof(GainWithSaturation))
            {
                return base.Equals(obj);
            }

            GainWithSaturation a = (GainWithSaturation)obj;
            // The comparison goes through RgbGain.Equals, so gains match only when red, green and
            // blue all match. The saturation is compared only after the gain matches.
            if (!this.Gain.Equals(a.Gain))
            {
                return false;
            }
            if (!Saturation.Equals(a.Saturation))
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
        public static bool operator !=(GainWithSaturation a, GainWithSaturation b)
        {
            return !(a == b);
        }

        /// <summary>
        /// Implements the operator ==.
        /// </summary>
        /// <param name="a">The a.</param>
        /// <param name="b">The b.</param>
        /// <returns>The result of the operator.</returns>
        public static bool operator ==(GainWithSaturation a, GainWithSaturation b)
        {
            // Both null counts as equal and one null as unequal, so Equals is never called on a
            // null left side.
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
                // The gain must be written before the saturation. This order has to match the
                // reads in ParseBinaryStream.
                this._Gain.ToBinaryStream(writer);
                this._Saturation.ToBinaryStream(writer);
            }
            catch (Exception)
            {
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
                // The nested gain is read through the same unpack path as a plain field. It
                // replaces the current gain instance instead of updating it in place.
                Globals.UnPack<RgbGain>(reader, out this._Gain);
                Globals.UnPack<TS32>(reader, out this._Saturation);

                // Parsed is set to Success only after both the gain and the saturation have been
                // read without error.
                base.Parsed = ParsedStatus.Complete;
                return;
            }
            catch (System.Exception)
            {
                // The status is marked Failed and the exception is rethrown. If the saturation
                // read fails, the gain may already have been replaced.
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
