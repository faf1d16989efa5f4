/*
 * Holds a trace channel and a mask as a device value with no header of its own. The two fields are
 * written back to back, channel first. Equality compares both fields, and the == and != operators
 * go through Equals.
 */
using System;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.DeviceCommon
{
    [Data]
    class TraceStoreStartSetting : DeviceValueType
    {
        private TU16 traceChannel;
        private TU32 mask;

        public const ushort TypeId = 48856;

        /// <summary>
        /// Fresh empty instances keep Equals and ToBinaryStream from calling into null fields on a
        /// new object.
        /// </summary>
        public TraceStoreStartSetting()
        {
            traceChannel = new TU16();
            mask = new TU32();
        }

        /// <summary>
        /// The given references are kept without null checks.
        /// </summary>
        public TraceStoreStartSetting(TU16 traceChannel, TU32 mask)
        {
            this.traceChannel = traceChannel;
            this.mask = mask;
        }
        public TU16 TraceChannel
        {
            get { return traceChannel; }
            set { traceChannel = value; }
        }

        public TU32 Mask
        {
            get { return mask; }
            set { mask = value; }
        }
        
        public override ushort Type_Id
        {
            get { return TypeId; }
        }

        #region "Equality Overrides"
        /// <summary>
        /// Every instance hashes to zero, which keeps the hash consistent with the field comparison
        /// in Equals.
        /// </summary>
        public override int GetHashCode()
        {
            return 0;
        }

        public override bool Equals(object obj)
        {
            if (obj == null) return false;
            // Objects of another runtime type, subclasses included, are handed to the base
            // comparison.
            if (obj.GetType() != typeof (TraceStoreStartSetting)) return base.Equals(obj);

            var objT = (TraceStoreStartSetting) obj;

            if (!traceChannel.Equals(objT.traceChannel)) return false;
            if (!mask.Equals(objT.mask)) return false;

            return true;
        }

        public static bool operator ==(TraceStoreStartSetting a, TraceStoreStartSetting b)
        {
            // Both null gives true, a alone null gives false, otherwise a.Equals(b) decides.
            return ((object) a == null && (object) b == null) || (((object) a != null) && a.Equals(b));
        }

        public static bool operator !=(TraceStoreStartSetting a, TraceStoreStartSetting b)
        {
            return !(a == b);
        }
        #endregion

        #region Binary Serialization

        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {

            // The channel is written first and then the mask; anything reading this data must take
            // them in that order.
            try
            {
                //class has no header, it is a subdevicevalue
                traceChannel.ToBinaryStream(writer);
                mask.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            }            
        }

        #endregion
    }
}
