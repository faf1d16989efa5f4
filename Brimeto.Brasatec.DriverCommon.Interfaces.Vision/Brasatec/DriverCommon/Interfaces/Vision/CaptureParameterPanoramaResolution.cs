/*
 * Holds the panorama resolutions a device offers and the one currently chosen, and rejects any
 * choice not in that set. The constructor copies the offered resolutions into an array, verifies
 * the default is among them and then assigns it through the Resolution setter, which tests
 * membership again through IsSupported. Because every write to the current resolution passes that
 * test against the same array, the current resolution is always one of the supported ones.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec.Interfaces.Vision.CaptureParameter;
using Brimeto.Brasatec.Interfaces.Vision.Panorama;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Vision
{
    /// <summary>
    /// <see cref="ICaptureParameterPanoramaResolution"/> default implementation.
    /// </summary>
    public class CaptureParameterPanoramaResolution : ICaptureParameterPanoramaResolution
    #region                                                                Fields

    {
        /// <summary>
        /// Copy made once with ToArray; edits to the caller's original sequence afterwards have no
        /// effect on what is supported.
        /// </summary>
        private readonly PanoramaResolution[] m_SupportedResolutions;
        /// <summary>
        /// Backing field for Resolution; only the setter writes it, after the membership check.
        /// </summary>
        private PanoramaResolution m_CurrentResolution;

        #endregion                                                             Fields

        #region                                                                Constructors

        /// <summary>
        /// Constructor CaptureParameterPanoramaResolution.
        /// </summary>
        /// <param name="supportedResolutions">The supported panorama resolutions.</param>
        /// <param name="defaultResolution">The initial panorama resolution; it must be supported.</param>
        public CaptureParameterPanoramaResolution(PanoramaResolution defaultResolution, IEnumerable<PanoramaResolution> supportedResolutions)
        {
            // Has to come before the Resolution assignment, since the setter reads this array
            // through IsSupported. Passing a null sequence makes ToArray throw
            // ArgumentNullException.
            m_SupportedResolutions = supportedResolutions.ToArray();
            // With no supported resolutions this check always throws. Example: supported {Low,
            // High} with default Medium throws ArgumentException; default High passes and becomes
            // current.
            if (!m_SupportedResolutions.Contains(defaultResolution))
            {
                throw new ArgumentException("Default resolution must be supported");
            }
            Resolution = defaultResolution;
        }

        #endregion                                                             Constructors

        #region                                                                Functions

        #endregion                                                             Functions

        #region Implementation of ICaptureParameter

        /// <summary>
        /// Gets <see cref="CaptureParameterType.CaptureParameterPanoramaResolution"/>.
        /// </summary>
        /// <returns><see cref="CaptureParameterType.CaptureParameterPanoramaResolution"/></returns>
        public CaptureParameterType Type
        {
            get { return CaptureParameterType.CaptureParameterPanoramaResolution; }
        }

        #endregion

        #region Implementation of ICaptureParameterPanoramaResolution

        /// <summary>
        /// <see cref="ICaptureParameterPanoramaResolution.ListSupportedResolutions"/>
        /// </summary>
        /// <returns>IEnumerable of PanoramaResolution.</returns>
        public IEnumerable<PanoramaResolution> ListSupportedResolutions()
        {
            // Hands out the internal array, not a fresh copy.
            return m_SupportedResolutions;
        }

        /// <summary>
        /// <see cref="ICaptureParameterPanoramaResolution.IsSupported"/>
        /// </summary>
        /// <param name="resolution">The requested panorama resolution.</param>
        /// <returns>True if the resolution is supported otherwise false.</returns>
        public bool IsSupported(PanoramaResolution resolution)
        {
            // Compares with the default equality of PanoramaResolution, so repeated entries in the
            // list make no difference.
            return m_SupportedResolutions.Contains(resolution);
        }

        /// <summary>
        /// <see cref="ICaptureParameterPanoramaResolution.Resolution"/>
        /// </summary>
        public PanoramaResolution Resolution
        {
            get { return m_CurrentResolution; }
            set
            {
                // An unsupported value throws before assignment, so the earlier resolution remains
                // in place.
                if (!IsSupported(value))
                {
                    throw new ArgumentException("Resolution is not supported.");
                }
                m_CurrentResolution = value;
            }
        }

        #endregion
    }
}
