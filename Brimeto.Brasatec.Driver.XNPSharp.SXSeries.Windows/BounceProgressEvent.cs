/*
 * Models an event of interface 26, function code 3, that reports bounce statistics for one target
 * device address. ToBinaryStream writes the seven fields in declaration order, and
 * ParseBinaryStream reads them back in that same order. The two methods must change together, or
 * every field after a change would be read from the wrong bytes. Parsed becomes Complete only
 * after the last field is unpacked; any failure marks it Failed and rethrows.
 */
#pragma warning disable 612

using Brimeto.Types;
using Brimeto.Types.Devices;
using System;
using System.ComponentModel;
using System.IO;

namespace DeviceMessages
{
    [DeviceEventAttribute()]
    class BounceProgressEvent:DeviceEventFromServer<BounceProgressEvent>
    {
        #region fields

        /// <summary>
        /// Address of the device the statistics refer to; it is the first field on the wire.
        /// </summary>
        private TU16 targetDeviceAddr;
        /// <summary>
        /// Minimum and maximum are BouncePacket values serialized by their own ToBinaryStream, so
        /// their byte size is set by that type.
        /// </summary>
        private BouncePacket minimum;
        private BouncePacket maximum;
        private TD64 bounceTimeAverage;
        private TU32 packetsInTotal;
        private TU16 packetSizeAverage;
        private TU32 timeOutsTotal;
        #endregion

        #region CTor
        /// <summary>
        /// Fills each field with a fresh instance, so a default-built event has a value for every
        /// field when it is serialized.
        /// </summary>
        public BounceProgressEvent()
        {
            targetDeviceAddr = new TU16();
            minimum = new BouncePacket();
            maximum = new BouncePacket();
            bounceTimeAverage = new TD64();
            packetsInTotal = new TU32();
            packetSizeAverage = new TU16();
            timeOutsTotal = new TU32();
        }
        /// <summary>
        /// Stores the given values as they are, with no checks.
        /// </summary>
        public BounceProgressEvent(TU16 targetDeviceAddr, BouncePacket minimum, BouncePacket maximum, TD64 bounceTimeAverage, TU32 packetsInTotal, TU16 packetSizeAverage, TU32 timeOutsTotal)
        {
            this.targetDeviceAddr = targetDeviceAddr;
            this.minimum = minimum;
            this.maximum = maximum;
            this.bounceTimeAverage = bounceTimeAverage;
            this.packetsInTotal = packetsInTotal;
            this.packetSizeAverage = packetSizeAverage;
            this.timeOutsTotal = timeOutsTotal;
        }
        #endregion

        #region properties
        public TU16 TargetDeviceAddress {
            get { return targetDeviceAddr; }
            set { targetDeviceAddr = value; }
        }

        public BouncePacket Minimum {
            get { return minimum; }
            set { minimum = value; }
        }

        public BouncePacket Maximum {
            get { return maximum; }
            set { maximum = value; }
        }

        public TD64 BounceTimeAverage {
            get { return bounceTimeAverage; }
            set { bounceTimeAverage = value; }
        }

        public TU32 PacketsInTotal {
            get { return packetsInTotal; }
            set { packetsInTotal = value; }
        }

        public TU16 PacketSizeAverage {
            get { return packetSizeAverage; }
            set { packetSizeAverage = value; }
        }

        public TU32 TimeOutsTotal {
            get { return timeOutsTotal; }
            set { timeOutsTotal = value; }
        }

        #endregion

        #region DeviceRequestHeaderBase-overrides

        /// <summary>
        /// Func_Id 3 together with Func_InterfaceId 26 identifies this message. The other interface
        /// 26 messages here use StartBounce 1, StopBounce 2, TimeSyncTestComplete 4 and
        /// TimeSyncTest 5.
        /// </summary>
        public override byte Func_Id {
            get { return BounceProgressCode; }
        }
        /// <summary>
        /// DefaultValue only records false as the default for designers and serializers that read
        /// it; the getter itself is what returns false.
        /// </summary>
        [DefaultValue(false)]
        public override bool IsInternal {
            get { return false; }
        }
        public override string Func_Name {
            get { return "BounceProgress"; }
        }

        public override byte Func_InterfaceId {
            get
            {
                return 26; // Interface_Id
            }
        }
        #endregion

        #region methods
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // The write order is the wire layout: address, minimum, maximum, average time,
                // packet total, average size, timeout total.
                targetDeviceAddr.ToBinaryStream(writer);
                minimum.ToBinaryStream(writer);
                maximum.ToBinaryStream(writer);
                bounceTimeAverage.ToBinaryStream(writer);
                packetsInTotal.ToBinaryStream(writer);
                packetSizeAverage.ToBinaryStream(writer);
                timeOutsTotal.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            }
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try {
                // Each UnPack assigns its field through out. If a read throws, the fields unpacked
                // before it are already replaced, and the later ones are untouched when the
                // exception propagates.
                Globals.UnPack<TU16>(reader, out targetDeviceAddr);
                Globals.UnPack<BouncePacket>(reader, out minimum);
                Globals.UnPack<BouncePacket>(reader, out maximum);
                Globals.UnPack<TD64>(reader, out bounceTimeAverage);
                Globals.UnPack<TU32>(reader, out packetsInTotal);
                Globals.UnPack<TU16>(reader, out packetSizeAverage);
                Globals.UnPack<TU32>(reader, out timeOutsTotal);

                // Set only after all seven reads succeed, so Complete means the whole payload was
                // read.
                this.Parsed = ParsedStatus.Complete;
            } catch (Exception)
            {
                // Marks the failure before rethrowing with throw;, which keeps the original stack
                // trace for the caller.
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
        #endregion

        public const byte BounceProgressCode = 3;
    }
}
