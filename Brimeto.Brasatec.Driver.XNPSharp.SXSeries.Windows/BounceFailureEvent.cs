/*
 * Holds a bounce-failure event: a target device address, a cause, a packet size and a direction.
 * ToBinaryStream and ParseBinaryStream mirror each other field by field; the two TU16 fields go
 * through their own ToBinaryStream and Globals.UnPack, while cause and direction go through
 * CalrivoSerializeRoot's generic WriteEnum and ReadEnum. Func_Id 1 under interface id 26
 * identifies it to the base event class.
 */
using Brimeto.Types;
using Brimeto.Types.Devices;
using System;
using System.IO;
namespace DeviceMessages
{
    [DeviceEvent]
    internal class BounceFailureEvent : DeviceEventFromServer<BounceFailureEvent>
    {
        #region fields
        TU16 targetDeviceAddr;
        BounceCause cause;
        TU16 packetSize;
        BounceDirection direction;
        #endregion
        #region constants
        /// <summary>
        /// Distinguishes this event from BounceCompleteEvent, which uses id 2 under the same
        /// interface id.
        /// </summary>
        public const byte FuncId = 1;
        #endregion
        #region constructors
        /// <summary>
        /// Gives each field an initial value so a new event can be written before its properties
        /// are set.
        /// </summary>
        public BounceFailureEvent()
        {
            this.targetDeviceAddr = new TU16();
            this.cause = new BounceCause();
            this.packetSize = new TU16();
            this.direction = new BounceDirection();
        }
        public BounceFailureEvent(TU16 targetDeviceAddr, BounceCause cause, TU16 packetSize, BounceDirection direction)
        {
            this.targetDeviceAddr = targetDeviceAddr;
            this.cause = cause;
            this.packetSize = packetSize;
            this.direction = direction;
        }
        #endregion
        #region properties
        public TU16 TargetDeviceAddr
        {
            get { return targetDeviceAddr; }
            set { targetDeviceAddr = value; }
        }
        public BounceCause Cause
        {
            get { return cause; }
            set { cause = value; }
        }
        public TU16 PacketSize
        {
            get { return packetSize; }
            set { packetSize = value; }
        }
        public BounceDirection Direction
        {
            get { return direction; }
            set { direction = value; }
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
        [System.ComponentModel.DefaultValue(false)]
        public override bool IsInternal
        {
            get { return false; }
        }
        public override string Func_Name
        {
            get { return "BounceFailure"; }
        }
        public override byte Func_InterfaceId
        {
            get { return 26; }
        }
        /// <summary>
        /// Alternates wrapper and enum fields in the order address, cause, size, direction; how
        /// wide each enum is on the wire is decided inside WriteEnum, not here.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                targetDeviceAddr.ToBinaryStream(writer);
                CalrivoSerializeRoot.WriteEnum<BounceCause>(this.cause, writer);
                packetSize.ToBinaryStream(writer);
                CalrivoSerializeRoot.WriteEnum<BounceDirection>(this.direction, writer);
            }
            catch (Exception)
            {
                // Rethrows unchanged; whatever was written before the failure stays in the writer.
                throw;
            }
        }
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                Globals.UnPack(reader, out this.targetDeviceAddr);
                // ReadEnum gets the same type argument that WriteEnum used for this field, so both
                // sides use one encoding, and its result is cast back to BounceCause.
                this.cause = (BounceCause)CalrivoSerializeRoot.ReadEnum<BounceCause>(reader);
                Globals.UnPack(reader, out this.packetSize);
                this.direction = (BounceDirection)CalrivoSerializeRoot.ReadEnum<BounceDirection>(reader);
                // Set only once all four fields have been read.
                base.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Flags the failure before rethrowing; the address and any later field read before
                // the throw keep their new values.
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
        #endregion
    }
}
