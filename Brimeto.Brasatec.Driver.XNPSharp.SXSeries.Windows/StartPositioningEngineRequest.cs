/*
 * Sends command 10 with no payload. What sets this request apart is its default timeout of 20,
 * where the messages with other ids use zero.
 */
namespace DeviceMessages
{
    using System;
    using System.ComponentModel;
    using System.IO;
    using Brimeto.Types;
    using Brimeto.Types.Devices;

    [Request]
    internal class StartPositioningEngineRequest : DeviceRequest<StartPositioningEngineRequest>
    {
        public const byte CommandCode = 10;

        public StartPositioningEngineRequest() :
            base()
        {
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
                return CommandCode;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "StartPositioningEngine";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 48;
            }
        }

        public override TU16 DefaultTimeOut
        {
            get
            {
                // Converts the int 20 straight to TU16, without the ushort step the zero timeouts
                // use. The unit is whatever DefaultTimeOut's consumers apply.
                return (TU16) 20;
            }
        }

        /// <summary>
        /// There are no fields, so nothing is serialized.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // The reader is untouched and the result is Complete.
                this.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                this.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
