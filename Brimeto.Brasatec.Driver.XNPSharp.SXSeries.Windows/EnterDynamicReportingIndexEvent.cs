/*
 * Carries an event on interface 0x11 with function code 4 whose body is one TSyncTime, IndexTime.
 * ToBinaryStream writes it, and ParseBinaryStream reads it back with Globals.UnPack and then sets
 * Parsed to Complete. On any exception Parsed becomes Failed and the exception is rethrown.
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
    internal class EnterDynamicReportingIndexEvent : DeviceEventFromServer<EnterDynamicReportingIndexEvent>
    {
        private TSyncTime indexTime;
        /// <summary>
        /// Func_Id returns this value. The number 4 is also the code of StopDynamicRequest and
        /// StopDynamicResponse.
        /// </summary>
        public const byte FunctionCode = 4;

        public EnterDynamicReportingIndexEvent()
        {
            // IndexTime gets a value here, so it is not left unset before ParseBinaryStream fills
            // it.
            this.indexTime = new TSyncTime();
        }

        public EnterDynamicReportingIndexEvent(TSyncTime indexTime)
        {
            this.indexTime = indexTime;
        }

        public TSyncTime IndexTime
        {
            get
            {
                return this.indexTime;
            }
            set
            {
                this.indexTime = value;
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
                return "EnterDynamicReportingIndex";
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
                ((DeviceValueType)this.indexTime).ToBinaryStream(writer);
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
                // The type read here must match the type ToBinaryStream writes. Both sides handle
                // exactly one TSyncTime with nothing around it.
                Globals.UnPack<TSyncTime>(reader, out this.indexTime);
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
