/*
 * Carries the arguments of device function 4 on interface 0x31: a panorama resolution, two
 * two-axis corner values and a one-byte overlap. Where the planar and polygonal requests take a
 * vertex list, this request fixes the area with exactly two corners. ToBinaryStream writes the
 * four fields and ParseBinaryStream reads them back in the same order.
 * EstimatePanoramaRectangularFrameResponse shares code 4 and returns the estimate.
 */
namespace DeviceMessages
{
    using System;
    using System.ComponentModel;
    using System.IO;
    using Brimeto.Types;
    using Brimeto.Types.Devices;

    [Request]
    internal class EstimatePanoramaRectangularFrameRequest : DeviceRequest<EstimatePanoramaRectangularFrameRequest>
    {
        /// <summary>
        /// Must equal Func_Id below and EstimatePanoramaRectangularFrameResponse.RequestCode.
        /// </summary>
        public const byte RequestCode = 4;
        private PanoramaResolution2 resolution;
        private DualAxisValue upperLeftCorner;
        private DualAxisValue lowerRightCorner;
        private TU8 overlap;

        public EstimatePanoramaRectangularFrameRequest()
        {
            this.resolution = default(PanoramaResolution2);
            // Both corners start as fresh objects, so a default-built request can be serialized
            // without dereferencing null.
            this.upperLeftCorner = new DualAxisValue();
            this.lowerRightCorner = new DualAxisValue();
            this.overlap = new TU8();
        }

        /// <summary>
        /// The corners are stored as given. No check here that the upper-left corner actually lies
        /// above and left of the lower-right one.
        /// </summary>
        public EstimatePanoramaRectangularFrameRequest(PanoramaResolution2 resolution, DualAxisValue upperLeftCorner, DualAxisValue lowerRightCorner, TU8 overlap)
        {
            this.resolution = resolution;
            this.upperLeftCorner = upperLeftCorner;
            this.lowerRightCorner = lowerRightCorner;
            this.overlap = overlap;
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
        public PanoramaResolution2 Resolution
        {
            get => 
                this.resolution;
            set => 
                this.resolution = value;
        }

        public DualAxisValue UpperLeftCorner
        {
            get => 
                this.upperLeftCorner;
            set => 
                this.upperLeftCorner = value;
        }

        public DualAxisValue LowerRightCorner
        {
            get => 
                this.lowerRightCorner;
            set => 
                this.lowerRightCorner = value;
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
            // Wire order is resolution, upper-left corner, lower-right corner, then overlap.
            CalrivoSerializeRoot.WriteEnum<PanoramaResolution2>(this.resolution, writer);
            this.upperLeftCorner.ToBinaryStream(writer);
            // Both corners have the same type. If the two corner writes or the two corner reads
            // were swapped, parsing would still succeed but the corners would be exchanged without
            // any error.
            this.lowerRightCorner.ToBinaryStream(writer);
            ((DeviceValueType)this.overlap).ToBinaryStream(writer);
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                this.resolution = (PanoramaResolution2)CalrivoSerializeRoot.ReadEnum<PanoramaResolution2>(reader);
                Globals.UnPack<DualAxisValue>(reader, out this.upperLeftCorner);
                Globals.UnPack<DualAxisValue>(reader, out this.lowerRightCorner);
                Globals.UnPack<TU8>(reader, out this.overlap);
                // Set only once all four fields have been read.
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
