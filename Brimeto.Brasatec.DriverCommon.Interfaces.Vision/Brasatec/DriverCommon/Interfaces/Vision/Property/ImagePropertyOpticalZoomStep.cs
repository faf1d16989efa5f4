using System;
using Brimeto.Brasatec.Interfaces.Vision.Property;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Vision.Property
{
    /// <summary>
    /// Optical Zoom Setting parameter
    /// </summary>
    public class ImagePropertyOpticalZoomStep : IImagePropertyOpticalZoomStep
    {

        ///<summary>
        /// Imaging Property Type
        ///</summary> 
        public ImagingPropertyType ImagingPropertyType => ImagingPropertyType.OpticalZoomStep;

        /// <summary>
        /// The zoom step.
        /// </summary>
        public int ZoomStep { get; private set; }

        /// <summary>
        /// Create Image Property Optical Zoom Setting
        /// </summary>
        /// <param name="zoomStep">The zoom step.</param>
        public ImagePropertyOpticalZoomStep(int zoomStep)
        {
            // The zoom step is stored as given. Zero and negative steps are accepted, and nothing
            // here checks it against the steps the instrument supports.
            ZoomStep = zoomStep;
        }
    }
}
