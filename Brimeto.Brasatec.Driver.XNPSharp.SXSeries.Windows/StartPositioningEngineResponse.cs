/*
 * The reply to command 10, empty on the wire in both directions. ParseBinaryStream marks it
 * Complete as soon as it runs.
 */
namespace DeviceMessages
{
    using System;
    using System.ComponentModel;
    using System.IO;
    using Brimeto.Types;
    using Brimeto.Types.Devices;

    [Response]
    internal class StartPositioningEngineResponse : DeviceResponse<StartPositioningEngineResponse>
    {
        /// <summary>
        /// Same value as StartPositioningEngineRequest.CommandCode.
        /// </summary>
        public const byte CommandCode = 10;

        public StartPositioningEngineResponse() :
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

        /// <summary>
        /// Returns 20, the same as StartPositioningEngineRequest and unlike the zero used by the
        /// other responses here.
        /// </summary>
        public override TU16 DefaultTimeOut
        {
            get
            {
                return (TU16) 20;
            }
        }

        public override void ToBinaryStream(BinaryWriter writer)
        {
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // Nothing is read before Complete is set.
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
