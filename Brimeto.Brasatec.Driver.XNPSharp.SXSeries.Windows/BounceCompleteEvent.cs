/*
 * Holds a bounce-complete event made of two nested BouncePacket values, a minimum and a maximum,
 * followed by averages and totals of bounce time and packet size, a packet count and a timeout
 * count. ToBinaryStream writes these seven fields in a fixed order and ParseBinaryStream reads
 * them back in that same order, so together the two methods define the wire layout and must be
 * changed as a pair. The Func_ members report function id 2 under interface id 26 to the
 * DeviceEventFromServer base.
 */
using Brimeto.Types;
using Brimeto.Types.Devices;
using System;
using System.IO;
namespace DeviceMessages
{
    [DeviceEvent]
    internal class BounceCompleteEvent : DeviceEventFromServer<BounceCompleteEvent>
    {
        /// <summary>
        /// Nested value written inline through BouncePacket.ToBinaryStream, as its bounce time
        /// followed by its packet size, before any of the scalar fields below.
        /// </summary>
        BouncePacket minimum;
        BouncePacket maximum;
        TD64 bounceTimeAverage;
        TU32 packetsInTotal;
        TU16 packetSizeAverage;
        TD64 bounceTimeTotal;
        TU32 timeOutsTotal;
        /// <summary>
        /// Being a const, this id can be read as BounceCompleteEvent.FuncId without an instance,
        /// and Func_Id returns the same value.
        /// </summary>
        public const byte FuncId = 2;
        #region constructors
        /// <summary>
        /// Gives every field a new object, so a freshly built event can be written before anything
        /// is set; ParseBinaryStream later replaces these through its out arguments.
        /// </summary>
        public BounceCompleteEvent()
        {
            this.minimum = new BouncePacket();
            this.maximum = new BouncePacket();
            this.bounceTimeAverage = new TD64();
            this.packetsInTotal = new TU32();
            this.packetSizeAverage = new TU16();
            this.bounceTimeTotal = new TD64();
            this.timeOutsTotal = new TU32();
        }
        /// <summary>
        /// Stores the given objects as they are; a null minimum or maximum makes ToBinaryStream
        /// throw a NullReferenceException when it reaches that field.
        /// </summary>
        public BounceCompleteEvent(BouncePacket minimum, BouncePacket maximum, TD64 bounceTimeAverage, TU32 packetsInTotal, TU16 packetSizeAverage, TD64 bounceTimeTotal, TU32 timeOutsTotal)
        {
            this.minimum = minimum;
            this.maximum = maximum;
            this.bounceTimeAverage = bounceTimeAverage;
            this.packetsInTotal = packetsInTotal;
            this.packetSizeAverage = packetSizeAverage;
            this.bounceTimeTotal = bounceTimeTotal;
            this.timeOutsTotal = timeOutsTotal;
        }
        #endregion
        #region properties
        public BouncePacket Minimum
        {
            get { return minimum; }
            set { minimum = value; }
        }
        public BouncePacket Maximum
        {
            get { return maximum; }
            set { maximum = value; }
        }
        public TD64 BounceTimeAverage
        {
            get { return bounceTimeAverage; }
            set { bounceTimeAverage = value; }
        }
        public TU32 PacketsInTotal
        {
            get { return packetsInTotal; }
            set { packetsInTotal = value; }
        }
        public TU16 PacketSizeAverage
        {
            get { return packetSizeAverage; }
            set { packetSizeAverage = value; }
        }
        public TD64 BounceTimeTotal
        {
            get { return bounceTimeTotal; }
            set { bounceTimeTotal = value; }
        }
        public TU32 TimeOutsTotal
        {
            get { return timeOutsTotal; }
            set { timeOutsTotal = value; }
        }
        #endregion
        #region methods
        /// <summary>
        ///used for each derived class 
        ///to set the id of it self
        /// </summary>
        public override byte Func_Id
        {
            get { return FuncId; }
        }
        /// <summary>
        /// The DefaultValue attribute only informs designers and serializers of the default; the
        /// getter itself always returns false for this event.
        /// </summary>
        [System.ComponentModel.DefaultValue(false)]
        public override bool IsInternal
        {
            get { return false; }
        }
        public override string Func_Name
        {
            get { return "BounceComplete"; }
        }
        public override byte Func_InterfaceId
        {
            // BounceFailureEvent reports the same interface id, so the two events are told apart
            // by Func_Id: 2 here and 1 there.
            get { return 26; }
        }
        /// <summary>
        /// Writes the fields back to back, with no count or separator added here: minimum, maximum,
        /// average time, packet count, average size, total time, timeouts.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                minimum.ToBinaryStream(writer);
                maximum.ToBinaryStream(writer);
                bounceTimeAverage.ToBinaryStream(writer);
                packetsInTotal.ToBinaryStream(writer);
                packetSizeAverage.ToBinaryStream(writer);
                bounceTimeTotal.ToBinaryStream(writer);
                timeOutsTotal.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                // Rethrows the original exception; bytes already written for earlier fields are
                // not taken back.
                throw;
            }
        }
        /// <summary>
        /// Globals.UnPack assigns each field in place through its out argument, one after another,
        /// in the order ToBinaryStream wrote them.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                Globals.UnPack(reader, out this.minimum);
                Globals.UnPack(reader, out this.maximum);
                Globals.UnPack(reader, out this.bounceTimeAverage);
                Globals.UnPack(reader, out this.packetsInTotal);
                Globals.UnPack(reader, out this.packetSizeAverage);
                Globals.UnPack(reader, out this.bounceTimeTotal);
                Globals.UnPack(reader, out this.timeOutsTotal);
                // Reached only after all seven reads succeed, so Complete means every field holds
                // newly read data.
                base.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Records the failure on the base before rethrowing; fields read before the one
                // that failed already hold their new values.
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
        #endregion
    }
}
