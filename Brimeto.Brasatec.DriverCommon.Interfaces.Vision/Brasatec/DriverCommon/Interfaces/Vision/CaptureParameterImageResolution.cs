using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec.Interfaces.Vision.CaptureParameter;
using Brimeto.Brasatec.Interfaces.Vision.Image;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Vision
{
    /// <summary>
    /// Settings to choose the resolution of the images.
    /// </summary>
    public class CaptureParameterImageResolution : ICaptureParameterImageResolution
    #region                                                     Fields
    {
        /// <summary>
        /// The sequence is stored by reference and enumerated lazily by each support check.
        /// </summary>
        private readonly IEnumerable<Resolution> m_SupportedResolutions;

        #endregion                                                              Fields
        #region                                                     Constructors


        /// <summary>
        /// Constructor CaptureParameterImageResolution.
        /// </summary>
        /// <param name="supportedResolutions">The supported image resolutions.</param>
        /// <param name="defaultResolution">The initial image resolution.</param>
        public CaptureParameterImageResolution(IEnumerable<Resolution> supportedResolutions, Resolution defaultResolution)
        {
            m_SupportedResolutions = supportedResolutions;
            // The initial resolution is not checked against the supported list, so it may be one
            // that IsSupported rejects.
            Resolution = defaultResolution;
        }

        #endregion                                                              Constructors

        #region                                                     Functions

        /// <summary>
        /// Lists all supported image resolutions.
        /// </summary>
        /// <returns>IEnumerable of Resolution.</returns>
        public IEnumerable<Resolution> ListSupportedResolutions()
        {
            return m_SupportedResolutions;
        }

        /// <summary>
        /// Returns true if the requested resolution is supported.
        /// </summary>
        /// <param name="imageResolution">The requested <code>Resolution</code>.</param>
        /// <returns>
        /// True if the resolution is supported otherwise false.
        /// </returns>
        public bool IsSupported(Resolution imageResolution)
        {
            // Contains uses the default equality of Resolution, so a match depends on how that
            // type defines equality.
            return ListSupportedResolutions().Contains(imageResolution);
        }

        #endregion                                                  Functions
        #region Implementation of ICaptureParameter

        /// <summary>
        /// Represents the <code>CaptureParameterType.CaptureParameterImageResolution</code>
        /// </summary>
        public CaptureParameterType Type
        {
            get { return CaptureParameterType.CaptureParameterImageResolution; }
        }

        /// <summary>
        /// The current image resolution configured for the next images captured.
        /// </summary>
        public Resolution Resolution { get; set; }

        #endregion
    }
}
