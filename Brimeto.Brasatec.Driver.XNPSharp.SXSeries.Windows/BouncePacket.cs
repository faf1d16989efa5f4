/*
 * Pairs a bounce time with a packet size as one device value with type code 6657, and
 * BounceCompleteEvent uses it for its minimum and maximum entries. Both fields are written and
 * read in the same order, bounce time first. Equality compares the two fields, and == and != build
 * on Equals while handling null on either side.
 */
using Brimeto.Types;
using Brimeto.Types.Devices;
using System;
using System.IO;
namespace DeviceMessages
{
    [Data]
    internal class BouncePacket : DeviceValueType
    {
        TU32 bounceTime;
        TU16 packetSize;
        /// <summary>
        /// Has to match the literal that Type_Id returns, because the value is kept in both places.
        /// </summary>
        public const UInt16 TypeCode = 6657;
        #region constructors
        public BouncePacket()
        {
            this.bounceTime = new TU32();
            this.packetSize = new TU16();
        }
        public BouncePacket(TU32 bounceTime, TU16 packetSize)
        {
            this.bounceTime = bounceTime;
            this.packetSize = packetSize;
        }
        #endregion
        #region properties
        public TU32 BounceTime
        {
            get { return bounceTime; }
            set { bounceTime = value; }
        }
        public TU16 PacketSize
        {
            get { return packetSize; }
            set { packetSize = value; }
        }
        #endregion
        #region methods
        public override UInt16 Type_Id
        {
            get { return 6657; }
        }
        /// <summary>
        /// Returns the same value for every instance, so any two packets that Equals treats as
        /// equal also share a hash code.
        /// </summary>
        public override int GetHashCode()
        {
            return 0;
        }
        public override bool Equals(object obj)
        {
            if (obj == null) return false;
            // Only an exact BouncePacket is compared field by field; a subclass or any other type
            // is passed to base.Equals.
            if (obj.GetType() != typeof(BouncePacket)) return base.Equals(obj);
            BouncePacket compare = (BouncePacket)obj;
            if (!this.bounceTime.Equals(compare.bounceTime)) return false;
            if (!this.packetSize.Equals(compare.packetSize)) return false;
            return true;
        }
        /// <summary>
        /// Worked cases: both null gives true; left null and right set gives false; left set defers
        /// to left.Equals, which returns false when right is null.
        /// </summary>
        public static bool operator ==(BouncePacket left, BouncePacket right)
        {
            if ((Object)left == null && (Object)right != null)
            {
                return false;
            }
            if ((Object)left != null)
            {
                return left.Equals(right);
            }
            return true;
        }
        public static bool operator !=(BouncePacket left, BouncePacket right)
        {
            return !(left == right);
        }
        /// <summary>
        /// BounceCompleteEvent writes its minimum and maximum through this method, so changing this
        /// order changes that event's layout too.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                bounceTime.ToBinaryStream(writer);
                packetSize.ToBinaryStream(writer);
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
                Globals.UnPack(reader, out this.bounceTime);
                Globals.UnPack(reader, out this.packetSize);
                // Set only after both fields are read; on a throw the catch below marks Failed and
                // rethrows.
                base.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
        #endregion
    }
}
