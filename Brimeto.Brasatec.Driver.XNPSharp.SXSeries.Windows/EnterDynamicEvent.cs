/*
 * Carries an event on interface 0x11 with function code 2 whose body is two TSyncTime values,
 * PositionZero and then LapTime. ToBinaryStream writes the two fields in that order, and
 * ParseBinaryStream reads them back in the same order, so the field order is the wire layout.
 * Parsed becomes Complete only after both reads return. Any exception sets it to Failed and is
 * rethrown to the caller.
 */
namespace DeviceMessages
{
    using System;
    using System.ComponentModel;
    using System.IO;
    using Brimeto.Core.CommonTypes;
    using Brimeto.Types;
    using Brimeto.Types.Devices;

    [DeviceEvent]
    internal class EnterDynamicEvent : DeviceEventFromServer<EnterDynamicEvent>
    {
        /// <summary>
        /// Written first and read first. Keep it ahead of lapTime in both ToBinaryStream and
        /// ParseBinaryStream, or the two times swap on the wire.
        /// </summary>
        private TSyncTime positionZero;
        private TSyncTime lapTime;
        /// <summary>
        /// The number 2 also appears on StartDynamicRequest and StartDynamicResponse. The
        /// [DeviceEvent] attribute and the DeviceEventFromServer base class set this class apart
        /// from them.
        /// </summary>
        public const byte FunctionCode = 2;

        public EnterDynamicEvent()
        {
            // Both fields start as new TSyncTime instances, so each holds a value before a parse
            // or a setter fills it.
            this.positionZero = new TSyncTime();
            this.lapTime = new TSyncTime();
        }

        public EnterDynamicEvent(TSyncTime positionZero, TSyncTime lapTime)
        {
            this.positionZero = positionZero;
            this.lapTime = lapTime;
        }

        public TSyncTime PositionZero
        {
            get
            {
                return this.positionZero;
            }
            set
            {
                this.positionZero = value;
            }
        }

        public TSyncTime LapTime
        {
            get
            {
                return this.lapTime;
            }
            set
            {
                this.lapTime = value;
            }
        }

        public override byte Func_Id
        {
            get
            {
                return FunctionCode;
            }
        }

        [DefaultValue(false)]
        public override bool IsInternal
        {
            get
            {
                return false;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "EnterDynamic";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 0x11;
            }
        }

        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                ((DeviceValueType)this.positionZero).ToBinaryStream(writer);
                ((DeviceValueType)this.lapTime).ToBinaryStream(writer);
            }
            catch (Exception )
            {
                throw;
            }
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                Globals.UnPack<TSyncTime>(reader, out this.positionZero);
                Globals.UnPack<TSyncTime>(reader, out this.lapTime);
                // Reached only when both UnPack calls returned without throwing.
                base.Parsed = ParsedStatus.Complete;
            }
            catch (Exception )
            {
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
