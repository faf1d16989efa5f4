/*
 * Builds and decodes a request on interface 0x11 with function code 3 whose body is one PrismSpeed
 * enum value. Unlike the TD and TU fields in the other messages, the enum goes out through
 * CalrivoSerializeRoot.WriteEnum and comes back through ReadEnum, so that helper sets its width on
 * the wire. ParseBinaryStream casts the ReadEnum result back to PrismSpeed and stores it. It then
 * marks Parsed Complete, or marks it Failed and rethrows on any exception.
 */
namespace DeviceMessages
{
    using System;
    using System.ComponentModel;
    using System.IO;
    using Brimeto.Types;
    using Brimeto.Types.Devices;

    /// <summary>
    /// Request with function code 3 on interface 0x11 whose body is the same PrismSpeed field
    /// that StartDynamicRequest sends.
    /// </summary>
    [Request]
    internal class StartDynamicReportIndexRequest : DeviceRequest<StartDynamicReportIndexRequest>
    {
        private PrismSpeed prismSpeed;
        public const byte FunctionCode = 3;

        public StartDynamicReportIndexRequest()
        {
            // The default prism speed is PrismSpeed.a, so a default-built request sends a defined value.
            this.prismSpeed = PrismSpeed.a;
        }

        /// <summary>
        /// Stores the given value as it is. No check limits it to the defined PrismSpeed members.
        /// </summary>
        public StartDynamicReportIndexRequest(PrismSpeed prismSpeed)
        {
            this.prismSpeed = prismSpeed;
        }

        public PrismSpeed PrismSpeed
        {
            get
            {
                return this.prismSpeed;
            }
            set
            {
                this.prismSpeed = value;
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

        public override byte Func_Id
        {
            get
            {
                return FunctionCode;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "StartDynamicReportIndex";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 0x11;
            }
        }

        /// <summary>
        /// Returns zero, like every other request here.
        /// </summary>
        public override TU16 DefaultTimeOut
        {
            get
            {
                return (TU16)0;
            }
        }

        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // WriteEnum and ReadEnum work as a pair. Sending the field any other way would
                // change its width on the wire and break ParseBinaryStream.
                CalrivoSerializeRoot.WriteEnum<PrismSpeed>(this.prismSpeed, writer);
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
                // The cast is applied to the ReadEnum result before the assignment, and Parsed is
                // set only after the assignment succeeds.
                this.prismSpeed = (PrismSpeed) CalrivoSerializeRoot.ReadEnum<PrismSpeed>(reader);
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
