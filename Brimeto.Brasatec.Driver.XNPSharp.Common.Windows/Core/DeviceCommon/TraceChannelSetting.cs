/*
 * Holds a trace channel, a mask and a TraceStream choice as a device value with no header of its
 * own, so it is written and read inside an enclosing value. The channel and the mask serialize
 * through their own writers. The TraceStream enum goes through CalrivoSerializeRoot.WriteEnum and
 * comes back through ReadEnum with a cast. Parsing fills the fields in the same order they were
 * written, then sets Parsed to Complete, or to Failed before rethrowing. Equality compares the
 * three fields, and the == and != operators go through Equals.
 */
using System;
using Brimeto.Types;
using Brimeto.Types.Devices;
using Brimeto.Core.CommonTypes;

namespace Brimeto.Core.DeviceCommon
{
    [Data]
    class TraceChannelSetting : DeviceValueType
    {
        private TU16 traceChannel;
        private TU32 traceMask;
        private TraceStream traceStream;

        public const ushort TypeId = 17230;
        
        /// <summary>
        /// The numeric fields get fresh empty instances so Equals and serialization can call into
        /// them. The stream starts at TraceStream.None rather than at whichever enum member has the
        /// value zero.
        /// </summary>
        public TraceChannelSetting() : base()
        {
            traceChannel = new TU16();
            traceMask = new TU32();
            traceStream = TraceStream.None;
        }

        /// <summary>
        /// The two numeric arguments are stored without null checks, so a null one makes Equals or
        /// ToBinaryStream throw later.
        /// </summary>
        public TraceChannelSetting(TU16 traceChannel, TU32 traceMask, TraceStream traceStream) : base()
        {
            this.traceChannel = traceChannel;
            this.traceMask = traceMask;
            this.traceStream = traceStream;
        }

        public TU16 TraceChannel
        {
            get { return traceChannel; }
            set { traceChannel = value; }
        }

        public TU32 TraceMask
        {
            get { return traceMask; }
            set { traceMask = value; }
        }

        public TraceStream TraceStream
        {
            get { return traceStream; }
            set { traceStream = value; }
        }

        public override ushort Type_Id
        {
            get { return TypeId; }
        }

        #region "Equality Overrides"
        /// <summary>
        /// Returning the same hash for every instance keeps it consistent with Equals, which
        /// compares by field values.
        /// </summary>
        public override int GetHashCode()
        {
            return 0;
        }

        public override bool Equals(object obj)
        {
            if (obj == null) return false;
            // A different runtime type, including a subclass, falls back to the base comparison
            // instead of comparing fields.
            if (obj.GetType() != typeof (TraceChannelSetting)) return base.Equals(obj);

            var objT = (TraceChannelSetting) obj;

            if (!traceChannel.Equals(objT.traceChannel)) return false;
            if (!traceMask.Equals(objT.traceMask)) return false;
            // The enum is boxed here, and enum Equals compares the underlying values.
            if (!traceStream.Equals(objT.traceStream)) return false;

            return true;
        }

        public static bool operator ==(TraceChannelSetting a, TraceChannelSetting b)
        {
            // Both null gives true; a null with b set gives false; otherwise a.Equals(b) decides,
            // returning false for a null b.
            return ((object) a == null && (object) b == null) || (((object) a != null) && a.Equals(b));
        }

        public static bool operator !=(TraceChannelSetting a, TraceChannelSetting b)
        {
            return !(a == b);
        }
        #endregion

        #region Binary Serialization

        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {

            try
            {
                //class has no header, it is a subdevicevalue
                traceChannel.ToBinaryStream(writer);
                traceMask.ToBinaryStream(writer);
                // The enum is written through the shared helper rather than a field writer, so
                // ReadEnum in ParseBinaryStream must be used for the same TraceStream type to get
                // it back.
                CalrivoSerializeRoot.WriteEnum<TraceStream>(traceStream, writer);
            }
            catch (Exception)
            {
                throw;
            }            
        }

        public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
        {
            try
            {
                // Reads must follow the write order (channel, mask, stream) or the values shift
                // across fields.
                Globals.UnPack(reader, out traceChannel);
                Globals.UnPack(reader, out traceMask);
                traceStream = (TraceStream)CalrivoSerializeRoot.ReadEnum<TraceStream>(reader);
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Marks the value invalid before the exception goes on to the caller.
                Parsed = ParsedStatus.Failed;
                //indicate that we are not valid
                throw;
            }
            return;
        }

        #endregion
    }
}
