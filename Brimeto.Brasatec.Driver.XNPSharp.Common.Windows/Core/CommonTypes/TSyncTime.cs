using System;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.CommonTypes
{
    /// <summary>
    /// The device's time stamp: a 64-bit UTC file time (100 ns ticks since 1601) sent as two TU32
    /// halves, Low first (see Helper.SyncTimeToUtcDateTime and XnpClientTraceHandler).
    /// </summary>
    [Data]
    internal class TSyncTime : DeviceValueType
    {
        private TU32 low;
        private TU32 high;

        public const UInt16 TypeId = 16;

        public TSyncTime()
        {
            low = new TU32();
            high = new TU32();
        }

        public TSyncTime(TU32 low, TU32 high)
        {
            this.low = low;
            this.high = high;
        }

        public TU32 Low { get { return low; } set { low = value; } }

        public TU32 High { get { return high; } set { high = value; } }

        public override UInt16 Type_Id
        {
            get { return TypeId; }
        }

        public override bool Equals(object obj)
        {
            TSyncTime other = obj as TSyncTime;
            if ((object)other == null)
                return false;
            return low == other.low && high == other.high;
        }

        public override int GetHashCode()
        {
            return 0;
        }

        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {
            low.ToBinaryStream(writer);
            high.ToBinaryStream(writer);
        }

        public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
        {
            try
            {
                Globals.UnPack(reader, out low);
                Globals.UnPack(reader, out high);
                this.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                this.Parsed = ParsedStatus.Failed;
                throw;
            }
        }

        public static TSyncTime FromBinaryStream(System.IO.BinaryReader reader)
        {
            TSyncTime value;
            Globals.UnPack(reader, out value);
            return value;
        }
    }
}
