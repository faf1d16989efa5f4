/*
 * Request holding a single Accuracy value that selects a sub-pixel fit algorithm, with no sensor
 * field. Its payload is that enum alone: ToBinaryStream writes it with WriteEnum and
 * ParseBinaryStream reads it back with ReadEnum. It uses function code 14 on interface 51, the
 * same as its response class.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    [Request]
    internal class SetSubPixelAlgorithmRequest : DeviceRequest<SetSubPixelAlgorithmRequest>
    {
        private Accuracy subPixelAlgorithm;

        /// <summary>
        /// Starts from Accuracy.Standard, so an instance made without arguments serializes that
        /// value.
        /// </summary>
        public SetSubPixelAlgorithmRequest()
        {
            this.subPixelAlgorithm = Accuracy.Standard;
        }

        public SetSubPixelAlgorithmRequest(Accuracy subPixelFitAlgorithm)
        {
            this.subPixelAlgorithm = subPixelFitAlgorithm;
        }

        public const byte RequestFunctionCode = 14;

        public Accuracy SubPixelAlgorithm
        {
            get
            {
                return this.subPixelAlgorithm;
            }
            set
            {
                this.subPixelAlgorithm = value;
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
                return RequestFunctionCode;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "SetSubPixelAlgorithm";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 51;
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
                CalrivoSerializeRoot.WriteEnum<Accuracy>(subPixelAlgorithm, writer);
            }
            catch (Exception exception1)
            {
                throw;
            }
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // The result of ReadEnum is cast to Accuracy; the read uses the same enum type as
                // WriteEnum in ToBinaryStream so both sides agree on the encoding.
                subPixelAlgorithm = (Accuracy)CalrivoSerializeRoot.ReadEnum<Accuracy>(reader);
                base.Parsed = ParsedStatus.Complete;
            }
            catch (Exception exception1)
            {
                // Failed is set and the original exception rethrown; if the read threw,
                // subPixelAlgorithm keeps its previous value because the assignment never ran.
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
