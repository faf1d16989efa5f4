/*
 * Holds the reply to function 4 on interface 0x31, which is a single CaptureProgressValue
 * estimate. ToBinaryStream writes the estimate. ParseBinaryStream reads it back and records in
 * Parsed whether the read succeeded.
 */
namespace DeviceMessages
{
    using System;
    using System.ComponentModel;
    using System.IO;
    using Brimeto.Types;
    using Brimeto.Types.Devices;

    [Response]
    internal class EstimatePanoramaRectangularFrameResponse : DeviceResponse<EstimatePanoramaRectangularFrameResponse>
    {
        /// <summary>
        /// Must match Func_Id and EstimatePanoramaRectangularFrameRequest.RequestCode so this reply
        /// pairs with the rectangular request.
        /// </summary>
        public const byte RequestCode = 4;
        private CaptureProgressValue estimation;

        public EstimatePanoramaRectangularFrameResponse()
        {
            // A default-built response holds an estimate object, so ToBinaryStream does not
            // dereference null.
            this.estimation = new CaptureProgressValue();
        }

        public EstimatePanoramaRectangularFrameResponse(CaptureProgressValue estimation)
        {
            this.estimation = estimation;
        }

        [DefaultValue(false)]
        public override bool IsInternal =>
            false;
        public override byte Func_Id =>
            4;
        public override string Func_Name =>
            "EstimatePanoramaRectangularFrame";
        public override byte Func_InterfaceId =>
            0x31;
        public override TU16 DefaultTimeOut =>
            (TU16)0;
        public CaptureProgressValue Estimation
        {
            get => 
                this.estimation;
            set => 
                this.estimation = value;
        }

        public override void ToBinaryStream(BinaryWriter writer)
        {
            this.estimation.ToBinaryStream(writer);
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                Globals.UnPack<CaptureProgressValue>(reader, out this.estimation);
                // Reached only when the estimate unpacks without an exception.
                base.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Failure is recorded before the exception is rethrown, so callers that catch it
                // can still inspect Parsed.
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
