/*
 * Carries the arguments of device function 6 on interface 0x31. These are the resolution, vertex
 * list and overlap also sent by the function 7 estimate request, plus an exposure mode.
 * ToBinaryStream writes them in that order, with the exposure mode as an enum after the overlap
 * byte. StartPanoramaPlanarFrameResponse shares code 6 and returns a header file name and a
 * FileArea rather than an estimate.
 */
namespace DeviceMessages
{
    using System.ComponentModel;
    using System.IO;
    using Brimeto.Types;
    using Brimeto.Types.Devices;

    [Request]
    internal class StartPanoramaPlanarFrameRequest : DeviceRequest<StartPanoramaPlanarFrameRequest>
    {
        /// <summary>
        /// Must equal Func_Id below and StartPanoramaPlanarFrameResponse.RequestCode.
        /// </summary>
        public const byte RequestCode = 6;
        private PanoramaResolution2 resolution;
        private TArray<DualAxisValue> vertices;
        private TU8 overlap;
        private ExposureMode exposureMode;

        public StartPanoramaPlanarFrameRequest()
        {
            this.resolution = default(PanoramaResolution2);
            this.vertices = new TArray<DualAxisValue>();
            this.overlap = new TU8();
            // The default constructor sets the exposure mode to ExposureMode.a. The other three
            // fields start as fresh objects, as in the estimate requests.
            this.exposureMode = ExposureMode.a;
        }

        public StartPanoramaPlanarFrameRequest(PanoramaResolution2 resolution, TArray<DualAxisValue> vertices, TU8 overlap, ExposureMode exposureMode)
        {
            this.resolution = resolution;
            this.vertices = vertices;
            this.overlap = overlap;
            this.exposureMode = exposureMode;
        }

        [DefaultValue(false)]
        public override bool IsInternal =>
            false;
        /// <summary>
        /// Code 6 sits between the planar estimate (7) and the polygonal estimate (5), so these ids
        /// must be kept distinct when adding functions.
        /// </summary>
        public override byte Func_Id =>
            6;
        public override string Func_Name =>
            "StartPanoramaPlanarFrame";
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

        /// <summary>
        /// The property has the same name as its enum type, so within this class
        /// ExposureMode.a-style access resolves through C# Color-Color lookup.
        /// </summary>
        public ExposureMode ExposureMode
        {
            get => 
                this.exposureMode;
            set => 
                this.exposureMode = value;
        }

        public override void ToBinaryStream(BinaryWriter writer)
        {
            CalrivoSerializeRoot.WriteEnum<PanoramaResolution2>(this.resolution, writer);
            this.vertices.ToBinaryStream(writer);
            ((DeviceValueType)this.overlap).ToBinaryStream(writer);
            // The exposure mode is appended after the fields shared with the function 7 request.
            // The first three fields therefore keep the same byte layout in both messages.
            CalrivoSerializeRoot.WriteEnum<ExposureMode>(this.exposureMode, writer);
        }
    }
}
