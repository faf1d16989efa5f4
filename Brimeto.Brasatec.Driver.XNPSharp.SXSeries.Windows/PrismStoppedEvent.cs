/*
 * Carries an event on interface 0x11 with function code 3 and an empty body, so all it conveys is
 * in its type. Serializing writes no bytes, and parsing consumes none before marking the event
 * Complete.
 */
namespace DeviceMessages
{
    using System;
    using System.ComponentModel;
    using System.IO;
    using Brimeto.Types;
    using Brimeto.Types.Devices;

    [DeviceEvent]
    internal class PrismStoppedEvent : DeviceEventFromServer<PrismStoppedEvent>
    {
        /// <summary>
        /// The number 3 is also the code of StartDynamicReportIndexRequest and its response. Only
        /// the attribute and the base class set this one apart.
        /// </summary>
        public const byte FunctionCode = 3;

        public PrismStoppedEvent()
        {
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
                return "PrismStopped";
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
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // Nothing is read from reader, so Parsed becomes Complete whatever bytes follow.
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
