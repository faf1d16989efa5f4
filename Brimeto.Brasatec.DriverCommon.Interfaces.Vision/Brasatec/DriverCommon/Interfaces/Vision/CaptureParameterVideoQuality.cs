/*
 * Holds the video quality as a plain double that can be read and replaced at any time, with no
 * range or validity check applied.
 */
using System;
using Brimeto.Brasatec.Interfaces.Vision.CaptureParameter;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Vision
{
    /// <summary>
    /// <see cref="ICaptureParameterVideoQuality"/> default implementation.
    /// </summary>
    public class CaptureParameterVideoQuality : ICaptureParameterVideoQuality
    #region                                                                Fields

    {
        /// <summary>
        /// Backing field for Quality, first filled by the constructor through the property.
        /// </summary>
        private double m_Quality;

        #endregion                                                             Fields

        #region                                                                Constructors

        /// <summary>
        /// Constructor CaptureParameterVideoQuality.
        /// </summary>
        /// <param name="quality">The initial video quality.</param>
        public CaptureParameterVideoQuality(double quality)
        {
            // Goes through the Quality property, whose setter only stores the value, so any
            // double, including negative, NaN or infinite values, is kept exactly as given.
            Quality = quality;
        }

        #endregion                                                             Constructors

        #region                                                                Functions

        #endregion                                                             Functions

        #region Implementation of ICaptureParameter

        /// <summary>
        /// Gets current <see cref="CaptureParameterType"/>.
        /// </summary>
        /// <returns><see cref="CaptureParameterType"/></returns>
        public CaptureParameterType Type
        {
            // Fixed tag identifying this parameter's kind; it does not depend on the stored
            // quality.
            get { return CaptureParameterType.CaptureParameterVideoQuality; }
        }

        #endregion

        #region Implementation of ICaptureParameterVideoQuality

        /// <summary>
        /// <see cref="ICaptureParameterVideoQuality.Quality"/>
        /// </summary>
        public double Quality
        {
            get { return m_Quality; }
            // No validation here; every assigned value replaces the previous one unchanged.
            set { m_Quality = value; }
        }

        #endregion
    }
}
