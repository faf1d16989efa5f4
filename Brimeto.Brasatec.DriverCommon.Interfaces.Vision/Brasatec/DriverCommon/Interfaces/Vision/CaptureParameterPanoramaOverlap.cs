/*
 * Holds a panorama overlap as an integer bounded by an inclusive minimum and maximum. The Overlap
 * setter checks a new value against OverlapMinimum first and OverlapMaximum second, throws
 * ArgumentOutOfRangeException on either side and stores the value only when both pass. The
 * constructor writes the starting overlap straight into the backing field, so that value is not
 * range-checked.
 */
using System;
using Brimeto.Brasatec.Interfaces.Vision.CaptureParameter;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Vision
{
    /// <summary>
    /// <see cref="ICaptureParameterPanoramaOverlap"/> default implementation.
    /// </summary>
    public class CaptureParameterPanoramaOverlap : ICaptureParameterPanoramaOverlap
    #region                                                                     Fields

    {
        #endregion                                                                  Fields

        #region                                                                     Constructors

        /// <summary>
        ///  Constructor CaptureParameterPanoramaOverlap.
        /// </summary>
        /// <param name="overlap">The default overlap value.</param>
        /// <param name="min">Overlap's minimum value</param>
        /// <param name="max">Overlap's maximum value</param>
        public CaptureParameterPanoramaOverlap(int overlap, int min, int max)
        {
            // Assigned to the field, not the property, so it is stored whatever its value and
            // before the bounds below are set.
            m_Overlap = overlap;
            OverlapMinimum = min;
            OverlapMaximum = max;
        }

        #endregion                                                                  Constructors

        #region                                                                     Functions

        #endregion                                                                  Functions

        #region Implementation of ICaptureParameter

        /// <summary>
        /// Gets <see cref="CaptureParameterType.CaptureParameterPanoramaOverlap"/>.
        /// </summary>
        /// <returns><see cref="CaptureParameterType.CaptureParameterPanoramaOverlap"/></returns>
        public CaptureParameterType Type
        {
            get { return CaptureParameterType.CaptureParameterPanoramaOverlap; }
        }

        #endregion

        #region Implementation of ICaptureParameterPanoramaOverlap

        /// <summary>
        /// Backing field for Overlap; after construction it changes only through the checked
        /// setter.
        /// </summary>
        private int m_Overlap;

        /// <summary>
        /// <see cref="ICaptureParameterPanoramaOverlap.Overlap"/>
        /// </summary>
        public int Overlap
        {
            get { return m_Overlap; }
            set
            {
                // Bounds are inclusive. Example: with minimum 10 and maximum 50, both 10 and 50
                // are accepted, 5 fails here and 60 fails at the next check. If the minimum
                // exceeds the maximum, every value throws.
                if (value < OverlapMinimum)
                {
                    throw new ArgumentOutOfRangeException("Overlap", string.Format("Overlap must not be smaller than {0}", OverlapMinimum));
                }
                if (value > OverlapMaximum)
                {
                    throw new ArgumentOutOfRangeException("Overlap", string.Format("Overlap must not be greater than {0}", OverlapMaximum));
                }
                // Changing OverlapMinimum or OverlapMaximum afterwards does not re-check the value
                // stored here.
                m_Overlap = value;
            }
        }

        /// <summary>
        /// <see cref="ICaptureParameterPanoramaOverlap.OverlapMaximum"/>
        /// </summary>
        public int OverlapMaximum { get; set; }

        /// <summary>
        /// <see cref="ICaptureParameterPanoramaOverlap.OverlapMinimum"/>
        /// </summary>
        public int OverlapMinimum { get; set; }

        #endregion
    }
}
