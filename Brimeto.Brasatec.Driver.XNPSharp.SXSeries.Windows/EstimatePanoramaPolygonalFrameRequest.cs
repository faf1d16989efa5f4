/*
 * Carries the arguments of device function 5 on interface 0x31: a panorama resolution, a list of
 * two-axis vertices and a one-byte overlap. Field for field, the layout matches the planar
 * estimate request; only the code 5 and the function name differ. ToBinaryStream and
 * ParseBinaryStream handle the fields in the same order, so changing one means changing the other.
 * EstimatePanoramaPolygonalFrameResponse shares code 5 and returns the estimate.
 */
namespace DeviceMessages
{
    using System;
    using System.ComponentModel;
    using System.IO;
    using Brimeto.Types;
    using Brimeto.Types.Devices;

    [Request]
    internal class EstimatePanoramaPolygonalFrameRequest : DeviceRequest<EstimatePanoramaPolygonalFrameRequest>
    {
        /// <summary>
        /// Must equal Func_Id below and EstimatePanoramaPolygonalFrameResponse.RequestCode.
        /// </summary>
        public const byte RequestCode = 5;
        private PanoramaResolution2 resolution;
        private TArray<DualAxisValue> vertices;
        private TU8 overlap;

        public EstimatePanoramaPolygonalFrameRequest()
        {
            this.resolution = default(PanoramaResolution2);
            // Fresh empty objects keep ToBinaryStream from dereferencing null on a default-built
            // request.
            this.vertices = new TArray<DualAxisValue>();
            this.overlap = new TU8();
        }

        public EstimatePanoramaPolygonalFrameRequest(PanoramaResolution2 resolution, TArray<DualAxisValue> vertices, TU8 overlap)
        {
            this.resolution = resolution;
            this.vertices = vertices;
            this.overlap = overlap;
        }

        [DefaultValue(false)]
        public override bool IsInternal =>
            false;
        /// <summary>
        /// This byte is the only serialized-side difference between this message and function 7; a
        /// wrong value would route identical bytes to the planar estimate.
        /// </summary>
        public override byte Func_Id =>
            5;
        public override string Func_Name =>
            "EstimatePanoramaPolygonalFrame";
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
            // The vertex array follows the resolution enum, and the overlap byte comes last.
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
                // Set only once all three fields have been read.
                base.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Fields read before the failure keep their new values. Parsed is set to failed
                // and the exception is rethrown.
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
