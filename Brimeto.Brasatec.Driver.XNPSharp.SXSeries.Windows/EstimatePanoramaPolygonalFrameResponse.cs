/*
 * Holds the reply to function 5 on interface 0x31, which is a single CaptureProgressValue
 * estimate. ToBinaryStream writes the estimate alone. ParseBinaryStream reads the estimate back
 * and sets Parsed to complete or failed.
 */
namespace DeviceMessages
{
    using System;
    using System.ComponentModel;
    using System.IO;
    using Brimeto.Types;
    using Brimeto.Types.Devices;

    [Response]
    internal class EstimatePanoramaPolygonalFrameResponse : DeviceResponse<EstimatePanoramaPolygonalFrameResponse>
    {
        /// <summary>
        /// Must match Func_Id and EstimatePanoramaPolygonalFrameRequest.RequestCode so this reply
        /// pairs with the polygonal request.
        /// </summary>
        public const byte RequestCode = 5;
        private CaptureProgressValue estimation;

        public EstimatePanoramaPolygonalFrameResponse()
        {
            // The default constructor creates an estimate object, so serializing a default-built
            // response does not dereference null.
            this.estimation = new CaptureProgressValue();
        }

        public EstimatePanoramaPolygonalFrameResponse(CaptureProgressValue estimation)
        {
            this.estimation = estimation;
        }

        [DefaultValue(false)]
        public override bool IsInternal =>
            false;
        public override byte Func_Id =>
            5;
        public override string Func_Name =>
            "EstimatePanoramaPolygonalFrame";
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
                // Reached only after the estimate unpacks without an exception.
                base.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // The status is recorded before rethrowing, so it stays accurate even when the
                // caller catches the exception.
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
