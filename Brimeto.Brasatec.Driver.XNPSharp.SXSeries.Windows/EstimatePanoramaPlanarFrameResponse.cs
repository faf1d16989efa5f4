/*
 * Holds the reply to function 7 on interface 0x31, which is a single CaptureProgressValue
 * estimate, and moves it to and from a binary stream. ToBinaryStream writes only the estimate.
 * ParseBinaryStream reads the estimate back and records in Parsed whether the read succeeded.
 */
namespace DeviceMessages
{
    using System;
    using System.ComponentModel;
    using System.IO;
    using Brimeto.Types;
    using Brimeto.Types.Devices;

    [Response]
    internal class EstimatePanoramaPlanarFrameResponse : DeviceResponse<EstimatePanoramaPlanarFrameResponse>
    {
        /// <summary>
        /// Must match Func_Id and EstimatePanoramaPlanarFrameRequest.RequestCode so the reply pairs
        /// with its request.
        /// </summary>
        public const byte RequestCode = 7;
        private CaptureProgressValue estimation;

        public EstimatePanoramaPlanarFrameResponse()
        {
            // A default-built response still holds an estimate object, so ToBinaryStream does not
            // dereference null.
            this.estimation = new CaptureProgressValue();
        }

        public EstimatePanoramaPlanarFrameResponse(CaptureProgressValue estimation)
        {
            this.estimation = estimation;
        }

        [DefaultValue(false)]
        public override bool IsInternal =>
            false;
        public override byte Func_Id =>
            7;
        public override string Func_Name =>
            "EstimatePanoramaPlanarFrame";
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
                // Reached only once the estimate has been unpacked without an exception.
                base.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // The failure is recorded before the exception is rethrown, so Parsed reflects the
                // outcome even when the caller catches the error.
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
