using Brimeto.Brasatec.Interfaces.Vision.CaptureParameter;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Vision
{
    /// <summary>
    /// <see cref="ICaptureParameterOpticalZoom"/> default implementation.
    /// </summary>
    public class CaptureParameterOpticalZoom : ICaptureParameterOpticalZoom
    #region                                                        Fields

    {
        /// <summary>
        /// Magnification per zoom step; index 0 holds step 1.
        /// </summary>
        private readonly double[] m_Magnifications;

        #endregion                                                     Fields

        #region                                                     Constructors

        /// <summary>
        /// Constructor CaptureParameterOpticalZoom.
        /// </summary>
        /// <param name="magnifications">A list of the available magnifications</param>
        /// <param name="zoomStep">The initial zoom step.</param>
        public CaptureParameterOpticalZoom(double[] magnifications, int zoomStep)
        {
            m_Magnifications = magnifications;
            // The initial step is not range-checked against NumberOfSteps.
            ZoomStep = zoomStep;
        }

        #endregion                                                  Constructors

        #region                                                     Functions

        #endregion                                                  Functions

        #region Implementation of ICaptureParameter

        /// <summary>
        /// Gets <see cref="CaptureParameterType"/>.
        /// </summary>
        /// <returns><see cref="CaptureParameterType"/></returns>
        public CaptureParameterType Type
        {
            get { return CaptureParameterType.CaptureParameterOpticalZoom; }
        }

        #endregion

        #region Implementation of ICaptureParameterOpticalZoom

        /// <summary>
        /// <see cref="ICaptureParameterOpticalZoom.NumberOfSteps"/>
        /// </summary>
        public int NumberOfSteps
        {
            // Also the highest valid step, since steps count from 1.
            get { return m_Magnifications.Length; }
        }

        /// <summary>
        /// <see cref="ICaptureParameterOpticalZoom.ZoomStep"/>
        /// </summary>
        public int ZoomStep { get; set; }


        /// <summary>
        /// <see cref="ICaptureParameterOpticalZoom.GetMagnification(int)"/>
        /// </summary>
        /// <param name="zoomStep">The current zoom step.</param>
        /// <returns>The magnification of the zoom step.</returns>
        public double GetMagnification(int zoomStep)
        {
            // Steps are 1-based: with magnifications {1.0, 2.0, 4.0}, step 3 returns 4.0. Step 0
            // or a step above Length throws IndexOutOfRangeException.
            return m_Magnifications[zoomStep - 1];
        }

        #endregion  
    }
}
