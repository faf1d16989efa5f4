namespace Brimeto.Brasatec.Interfaces.Vision.Property 
{
    /// <summary>
    /// Defines types of image properties. To be set as the associated
    /// property for a given ICapture.
    /// </summary>
    public class ImagingPropertyType 
    {
        /// <summary>
        /// Defined Image properties.
        /// </summary>
        public static readonly ImagingPropertyType<ICameraImagePropertySerialNumber> SerialNumber = new ImagingPropertyType<ICameraImagePropertySerialNumber>("SerialNumber");
        /// <summary>
        /// Defined Image properties.
        /// </summary>
        public static readonly ImagingPropertyType<ICameraImagePropertyCameraId> CameraID = new ImagingPropertyType<ICameraImagePropertyCameraId>("CameraID");
        /// <summary>
        /// Defined Image properties.
        /// </summary>
        public static readonly ImagingPropertyType<ICameraImagePropertyOrientation> Orientation = new ImagingPropertyType<ICameraImagePropertyOrientation>("Orientation");
        /// <summary>
        /// Defined Image properties.
        /// </summary>
        public static readonly ImagingPropertyType<ICameraImagePropertySocketLocation> SocketLocation = new ImagingPropertyType<ICameraImagePropertySocketLocation>("SocketLocation");
        /// <summary>
        /// Defined Image properties.
        /// </summary>
        public static readonly ImagingPropertyType<ICameraImagePropertyCalibrationDate> CalibrationDate = new ImagingPropertyType<ICameraImagePropertyCalibrationDate>("Calibration date");
        /// <summary>
        /// Defined Image properties.
        /// </summary>
        public static readonly ImagingPropertyType<ICameraImagePropertyCalibration> Calibration = new ImagingPropertyType<ICameraImagePropertyCalibration>("Calibration");
        /// <summary>
        /// Defined Image properties.
        /// </summary>
        public static readonly ImagingPropertyType<ICameraImagePropertyAutoFocusCalibration> AutoFocusCalibration = new ImagingPropertyType<ICameraImagePropertyAutoFocusCalibration>("AutoFocusCalibration");
        /// <summary>
        /// Defined Image properties.
        /// </summary>
        public static readonly ImagingPropertyType<ICameraImagePropertyLens> Lens = new ImagingPropertyType<ICameraImagePropertyLens>("Lens");
        /// <summary>
        /// Defined Image properties.
        /// </summary>
        public static readonly ImagingPropertyType<IImagePropertyJpegSettings> JpegSettings = new ImagingPropertyType<IImagePropertyJpegSettings>("Jpeg Settings");
        /// <summary>
        /// Defined Image properties.
        /// </summary>
        public static readonly ImagingPropertyType<IImagePropertyAperture> Aperture = new ImagingPropertyType<IImagePropertyAperture>("Aperture");
        /// <summary>
        /// Defined Image properties.
        /// </summary>
        public static readonly ImagingPropertyType<IImagePropertyExposure> Exposure = new ImagingPropertyType<IImagePropertyExposure>("Exposure");
        /// <summary>
        /// Defined Image properties.
        /// </summary>
        public static readonly ImagingPropertyType<IImagePropertyFlip> Flip = new ImagingPropertyType<IImagePropertyFlip>("Flip");
        /// <summary>
        /// Defined Image properties.
        /// </summary>
        public static readonly ImagingPropertyType<IImagePropertyWhiteBalance> WhiteBalance = new ImagingPropertyType<IImagePropertyWhiteBalance>("White Balance");
        /// <summary>
        /// Defined Image properties.
        /// </summary>
        public static readonly ImagingPropertyType<IImagePropertyExposureCompensation> ExposureCompensation = new ImagingPropertyType<IImagePropertyExposureCompensation>("Exposure Compensation");
        /// <summary>
        /// Defined Image properties.
        /// </summary>
        public static readonly ImagingPropertyType<IImagePropertyIntrinsic> Intrinsic = new ImagingPropertyType<IImagePropertyIntrinsic>("Intrinsic");
        /// <summary>
        /// Defined Image properties.
        /// </summary>
        public static readonly ImagingPropertyType<IImagePropertyIntrinsicDistortion> Distortion = new ImagingPropertyType<IImagePropertyIntrinsicDistortion>("Distortion");
        /// <summary>
        /// Defined Image properties.
        /// </summary>
        public static readonly ImagingPropertyType<IImagePropertyIntrinsicImage> IntrinsicImage = new ImagingPropertyType<IImagePropertyIntrinsicImage>("Intrinsic Image");
        /// <summary>
        /// Defined Image properties.
        /// </summary>
        public static readonly ImagingPropertyType<IImagePropertyCameraSpecs> CameraSpecs = new ImagingPropertyType<IImagePropertyCameraSpecs>("Camera Specs");
        /// <summary>
        /// Defined Image properties.
        /// </summary>
        public static readonly ImagingPropertyType<IImagePropertyExtrinsicCameraRelativeToTelescope> CameraRelativeToTelescope = new ImagingPropertyType<IImagePropertyExtrinsicCameraRelativeToTelescope>("Camera Relative To Telescope");
        /// <summary>
        /// Defined Image properties.
        /// </summary>
        public static readonly ImagingPropertyType<IImagePropertyExtrinsicTelescopeRelativeToInstrument> TelescopeRelativeToInstrument = new ImagingPropertyType<IImagePropertyExtrinsicTelescopeRelativeToInstrument>("Telescope Relative To Instrument");
        /// <summary>
        /// Defined Image properties.
        /// </summary>
        public static readonly ImagingPropertyType<IImagePropertyExtrinsicEdmRelativeToTelescope> EdmRelativeToTelescope = new ImagingPropertyType<IImagePropertyExtrinsicEdmRelativeToTelescope>("Edm Relative To Telescope");
        /// <summary>
        /// Defined Image properties.
        /// </summary>
        public static readonly ImagingPropertyType<IImagePropertySlopeDistance> SlopeDistance = new ImagingPropertyType<IImagePropertySlopeDistance>("Slope Distance");
        /// <summary>
        /// Defined Image properties.
        /// </summary>
        public static readonly ImagingPropertyType<IImagePropertyDigitalZoomStep> DigitalZoomStep = new ImagingPropertyType<IImagePropertyDigitalZoomStep>("Digital Zoom Step");
        /// <summary>
        /// Defined Image properties.
        /// </summary>
        public static readonly ImagingPropertyType<IImagePropertyOpticalZoomStep> OpticalZoomStep = new ImagingPropertyType<IImagePropertyOpticalZoomStep>("Optical Zoom Step");
        /// <summary>
        /// Defined Image properties.
        /// </summary>
        public static readonly ImagingPropertyType<IImagePropertyExtrinsicCameraRelativeToTelescope> RelativeToTelescope = new ImagingPropertyType<IImagePropertyExtrinsicCameraRelativeToTelescope>("Relative to telescope");
    }

    /// <summary>
    /// Defines types of image properties. To be set as the associated
    /// property for a given ICapture of the specified TImagingProperty.
    /// <typeparam name="TImagingProperty">The associated IImagingProperty</typeparam> 
    /// </summary>
    public class ImagingPropertyType<TImagingProperty> : ImagingPropertyType
        where TImagingProperty : IImagingProperty
    {
        /// <summary>
        /// Each instance keeps its own name; equality stays reference equality because Equals is
        /// not overridden, so two instances built with the same name are different property types.
        /// </summary>
        private readonly string _name;

        /// <summary>
        /// Constructor.
        /// </summary>
        /// <param name="name">The name of the image property type.</param> 
        public ImagingPropertyType(string name)
        {
            // The name is only used for display through ToString, and a null name makes ToString
            // return null.
            _name = name;
        }

        /// <summary>
        /// Returns a string description of this ImagingPropertyType.
        /// </summary>
        /// <returns>Name specified at construction.</returns>
        public override string ToString()
        {
            // CameraRelativeToTelescope and RelativeToTelescope share the same generic argument
            // but are separate instances with different names, so code that compares by reference
            // treats them as distinct.
            return _name;
        }
    }
}
