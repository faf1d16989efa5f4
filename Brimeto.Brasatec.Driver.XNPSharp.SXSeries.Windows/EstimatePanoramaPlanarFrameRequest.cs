/*
 * Carries the arguments of device function 7 on interface 0x31: a panorama resolution, a list of
 * two-axis vertices and a one-byte overlap. Either constructor or the properties set the three
 * fields. ToBinaryStream writes them to a BinaryWriter and ParseBinaryStream reads them back in
 * the same order, which both must keep. EstimatePanoramaPlanarFrameResponse shares code 7 and
 * carries the CaptureProgressValue estimate returned for it.
 */
namespace DeviceMessages
{
    using System;
    using System.ComponentModel;
    using System.IO;
    using Brimeto.Types;
    using Brimeto.Types.Devices;

    [Request]
    internal class EstimatePanoramaPlanarFrameRequest : DeviceRequest<EstimatePanoramaPlanarFrameRequest>
    {
        /// <summary>
        /// Must equal Func_Id below and EstimatePanoramaPlanarFrameResponse.RequestCode, so both
        /// halves of the exchange agree on code 7.
        /// </summary>
        public const byte RequestCode = 7;
        private PanoramaResolution2 resolution;
        private TArray<DualAxisValue> vertices;
        private TU8 overlap;

        public EstimatePanoramaPlanarFrameRequest()
        {
            this.resolution = default(PanoramaResolution2);
            // The default constructor fills the vertex list and the overlap with fresh objects, so
            // ToBinaryStream on a default-built request does not dereference null fields.
            this.vertices = new TArray<DualAxisValue>();
            this.overlap = new TU8();
        }

        public EstimatePanoramaPlanarFrameRequest(PanoramaResolution2 resolution, TArray<DualAxisValue> vertices, TU8 overlap)
        {
            this.resolution = resolution;
            this.vertices = vertices;
            this.overlap = overlap;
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
        public PanoramaResolution2 Resolution
        {
            get => 
                this.resolution;
            set => 
                this.resolution = value;
        }

        public DualAxisValue[] Vertices
        {
            get => 
                ((DualAxisValue[]) this.vertices);
            set => 
                this.vertices = (TArray<DualAxisValue>) value;
        }

        public TU8 Overlap
        {
            get => 
                this.overlap;
            set => 
                this.overlap = value;
        }

        public override void ToBinaryStream(BinaryWriter writer)
        {
            // Wire order is resolution as an enum, then the vertex array, then the overlap byte.
            CalrivoSerializeRoot.WriteEnum<PanoramaResolution2>(this.resolution, writer);
            this.vertices.ToBinaryStream(writer);
            ((DeviceValueType)this.overlap).ToBinaryStream(writer);
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                this.resolution = (PanoramaResolution2)CalrivoSerializeRoot.ReadEnum<PanoramaResolution2>(reader);
                Globals.UnPack<TArray<DualAxisValue>>(reader, out this.vertices);
                Globals.UnPack<TU8>(reader, out this.overlap);
                // Set only after all three fields have been read.
                base.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Fields read before the failure keep their new values. The status is marked
                // failed and the exception is rethrown, so the caller still sees the error.
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
