using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec.Interfaces.Vision.CaptureParameter;
using Brimeto.Brasatec.Interfaces.Vision.Image;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Vision
{
    /// <summary>
    /// <see cref="ICaptureParameterVideoResolution"/> default implementation.
    /// </summary>
    public class CaptureParameterVideoResolution : ICaptureParameterVideoResolution
    #region                                                           Fields

    {
        /// <summary>
        /// The sequence is stored by reference and enumerated lazily by each support check.
        /// </summary>
        private readonly IEnumerable<Resolution> m_SupportedResolutions;

        #endregion                                                        Fields

        #region                                                           Constructors

        /// <summary>
        /// Constructor CaptureParameterVideoResolution.
        /// </summary>
        /// <param name="supportedResolutions">The supported video resolutions.</param>
        /// <param name="defaultResolution">The initial video resolution.</param>
        public CaptureParameterVideoResolution(IEnumerable<Resolution> supportedResolutions, Resolution defaultResolution)
        {
            m_SupportedResolutions = supportedResolutions;
            // The initial resolution is not checked against the supported list.
            Resolution = defaultResolution;
        }

        #endregion                                                        Constructors

        #region                                                           Functions

        #endregion                                                        Functions

        #region Implementation of ICaptureParameter

        /// <summary>
        /// Gets current <see cref="CaptureParameterType"/>.
        /// </summary>
        /// <returns><see cref="CaptureParameterType"/></returns>
        public CaptureParameterType Type
        {
            get { return CaptureParameterType.CaptureParameterVideoResolution; }
        }

        #endregion

        #region Implementation of ICaptureParameterVideoResolution

        /// <summary>
        /// <see cref="ICaptureParameterVideoResolution.ListSupportedResolutions"/>
        /// </summary>
        /// <returns>IEnumerable of Resolution.</returns>
        public IEnumerable<Resolution> ListSupportedResolutions()
        {
            return m_SupportedResolutions;
        }

        /// <summary>
        /// <see cref="ICaptureParameterVideoResolution.IsSupported"/>
        /// </summary>
        /// <param name="videoResolution">The requested video resolution.</param>
        /// <returns>True if the resolution is supported otherwise false.</returns>
        public bool IsSupported(Resolution videoResolution)
        {
            // Contains uses the default equality of Resolution, so a match depends on how that
            // type defines equality.
            return ListSupportedResolutions().Contains(videoResolution);
        }

        /// <summary>
        /// <see cref="ICaptureParameterVideoResolution.Resolution"/>
        /// </summary>
        public Resolution Resolution { get; set; }

        #endregion
    }
}
