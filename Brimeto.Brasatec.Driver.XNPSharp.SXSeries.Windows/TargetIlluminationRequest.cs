/*
 * Builds the request that sets target illumination. It carries a single Step enum, with no Sensor
 * field. It reports function id 14, interface 27, the name SetTargetIllumination and a default
 * timeout of 2. ToBinaryStream writes the enum, and ParseBinaryStream reads it back and marks
 * Parsed Complete or Failed.
 */
using Brimeto.Types;
using Brimeto.Types.Devices;
using System;
using System.IO;
using System.ComponentModel;

namespace DeviceMessages
{
    [Request]
    class TargetIlluminationRequest : DeviceRequest<TargetIlluminationRequest>
    {
        /// <summary>
        /// Returned by Func_Id.
        /// </summary>
        public const byte FunctionCode = 14;

        /// <summary>
        /// The only payload field; this is the one request here with no Sensor.
        /// </summary>
        private Step state;

        public TargetIlluminationRequest()
        {
            // default(Step) is the enum value whose underlying number is zero, whether or not Step
            // names a member with that value.
            this.state = default(Step);
        }

        public TargetIlluminationRequest(Step state)
        {
            this.state = state;
        }

        public Step IlluminationState
        {
            get
            {
                return this.state;
            }
            set
            {
                this.state = value;
            }
        }

        [DefaultValue(false)]
        public override bool IsInternal
        {
            get { return false; }
        }

        public override byte Func_Id
        {
            get { return FunctionCode; }
        }

        public override string Func_Name
        {
            get { return "SetTargetIllumination"; }
        }

        public override byte Func_InterfaceId
        {
            get { return 27; }
        }

        public override TU16 DefaultTimeOut
        {
            get { return (ushort)2; }
        }

        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // The whole payload is this one enum.
                CalrivoSerializeRoot.WriteEnum<Step>(this.state, writer);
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
                // The cast is applied to what ReadEnum<Step> returns. The stored value is that
                // result, without any range check here.
                this.state = (Step)CalrivoSerializeRoot.ReadEnum<Step>(reader);
                // Reached only if the read did not throw.
                this.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Recorded before rethrowing, so callers can still inspect Parsed.
                this.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
