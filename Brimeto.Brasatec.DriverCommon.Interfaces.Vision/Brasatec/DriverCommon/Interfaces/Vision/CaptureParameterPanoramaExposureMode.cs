/*
 * Holds the set of panorama exposure modes a device supports and the one currently selected, and
 * refuses any selection outside that set. The constructor copies the supported modes into an
 * array, checks the default against it, then assigns it through the ExposureMode setter, which
 * repeats the same membership test via IsSupported. Listing, testing and setting all work on that
 * one array, so the current mode is always one of its members.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec.Interfaces.Vision.CaptureParameter;
using Brimeto.Brasatec.Interfaces.Vision.Panorama;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Vision
{
    /// <summary>
    /// <see cref="ICaptureParameterPanoramaExposureMode"/> default implementation.
    /// </summary>
    public class CaptureParameterPanoramaExposureMode : ICaptureParameterPanoramaExposureMode
    #region                                                          Fields

    {
        /// <summary>
        /// Snapshot taken with ToArray at construction, so later changes to the caller's sequence
        /// do not change which modes count as supported.
        /// </summary>
        private readonly PanoramaExposureMode[] m_SupportedModes;
        /// <summary>
        /// Backing field for ExposureMode; written only by its setter after the membership check.
        /// </summary>
        private PanoramaExposureMode m_CurrentMode;

        #endregion                                                       Fields

        #region                                                          Constructors

        /// <summary>
        /// Constructor CaptureParameterPanoramaExposureMode.
        /// </summary>
        /// <param name="supportedExposureModes">The supported exposure modes.</param>
        /// <param name="defaultExposureMode">The initial exposure mode; it must be supported.</param>
        public CaptureParameterPanoramaExposureMode(PanoramaExposureMode defaultExposureMode, IEnumerable<PanoramaExposureMode> supportedExposureModes)
        {
            // Must run before the ExposureMode assignment below, because the setter calls
            // IsSupported, which reads this array. A null sequence makes ToArray throw
            // ArgumentNullException.
            m_SupportedModes = supportedExposureModes.ToArray();
            // An empty supported list always fails here, since no default can be a member.
            // Example: supported {A, B} with default C throws; default B passes and becomes the
            // current mode.
            if (!m_SupportedModes.Contains(defaultExposureMode))
            {
                throw new ArgumentException("Default exposure mode must be supported");
            }
            ExposureMode = defaultExposureMode;
        }

        #endregion                                                       Constructors

        #region                                                          Functions

        #endregion                                                       Functions

        #region Implementation of ICaptureParameter

        /// <summary>
        ///  Represents the <code>CaptureParameterType.CaptureParameterPanoramaExposureMode</code>.
        /// </summary>
        public CaptureParameterType Type
        {
            get { return CaptureParameterType.CaptureParameterPanoramaExposureMode; }
        }

        #endregion

        #region Implementation of ICaptureParameterPanoramaExposureMode

        /// <summary>
        /// <see cref="ICaptureParameterPanoramaExposureMode.ListSupportedExposureModes"/>
        /// </summary>
        /// <returns>IEnumerable of PanoramaExposureMode.</returns>
        public IEnumerable<PanoramaExposureMode> ListSupportedExposureModes()
        {
            // Returns the internal array itself rather than a new copy.
            return m_SupportedModes;
        }

        /// <summary>
        /// <see cref="ICaptureParameterPanoramaExposureMode.IsSupported"/>
        /// </summary>
        /// <returns>True if the exposure mode is supported otherwise false.</returns>
        public bool IsSupported(PanoramaExposureMode exposureMode)
        {
            // Uses the default equality of PanoramaExposureMode; duplicates in the supported list
            // change nothing.
            return m_SupportedModes.Contains(exposureMode);
        }

        /// <summary>
        /// <see cref="ICaptureParameterPanoramaExposureMode.ExposureMode"/>
        /// </summary>
        public PanoramaExposureMode ExposureMode
        {
            get { return m_CurrentMode; }
            set
            {
                // A rejected value throws before the field is touched, so the previous mode stays
                // current.
                if (!IsSupported(value))
                {
                    throw new ArgumentException("ExposureMode is not supported.");
                }
                m_CurrentMode = value;
            }
        }

        #endregion
    }
}
