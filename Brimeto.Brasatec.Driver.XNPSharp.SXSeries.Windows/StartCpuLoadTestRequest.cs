/*
 * Describes the StartCpuLoadTest request on interface 0x25, whose body is a single TU8 delta time.
 * ToBinaryStream hands the value to its own serializer, and ParseBinaryStream unpacks it with
 * Globals.UnPack. Both sides therefore encode exactly that one value.
 */
namespace DeviceMessages
{
    using System;
    using System.ComponentModel;
    using System.IO;
    using Brimeto.Types;
    using Brimeto.Types.Devices;

    [RequestAttribute]
    internal class StartCpuLoadTestRequest : DeviceRequest<StartCpuLoadTestRequest>
    {
        private TU8 deltaTime;
        /// <summary>
        /// GetStatusRequest also uses id 1; the two differ by Func_InterfaceId, 0x25 here against
        /// 0x23 there.
        /// </summary>
        public const byte RequestId = 1;

        public StartCpuLoadTestRequest()
        {
            // Gives the field an initial TU8, so serialization has a value to write when no delta
            // time is supplied.
            this.deltaTime = new TU8();
        }

        public StartCpuLoadTestRequest(TU8 deltaTime)
        {
            this.deltaTime = deltaTime;
        }

        public TU8 DeltaTime
        {
            get
            {
                return this.deltaTime;
            }
            set
            {
                this.deltaTime = value;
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
                return RequestId;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "StartCpuLoadTest";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 0x25;
            }
        }

        public override TU16 DefaultTimeOut
        {
            get
            {
                return 0;
            }
        }

        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                this.deltaTime.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            }
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // UnPack writes straight into the field through its out parameter. If it throws,
                // the catch sets Parsed to Failed and rethrows the exception.
                Globals.UnPack<TU8>(reader, out this.deltaTime);
                base.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
