using Brimeto.Brasatec.Interfaces.Vision.CaptureParameter;


namespace Brimeto.Brasatec.DriverCommon.Interfaces.Vision
{
    /// <summary>
    /// <see cref="ICaptureParameterVideoDigitalZoom"/> default implementation.
    /// </summary>
    public class CaptureParameterVideoDigitalZoom : ICaptureParameterVideoDigitalZoom
    #region                                                               Fields

    {
        /// <summary>
        /// Magnification per zoom step; index 0 holds step 1.
        /// </summary>
        private readonly double[] m_Magnifications;

        #endregion                                                            Fields

        #region                                                               Constructors

        /// <summary>
        /// Constructor CaptureParameterVideoDigitalZoom.
        /// </summary>
        /// <param name="magnifications">A list of the available magnifications.</param>
        /// <param name="zoomStep">The initial zoom step.</param>
        public CaptureParameterVideoDigitalZoom(double[] magnifications, int zoomStep)
        {
            m_Magnifications = magnifications;
            // The initial step is not range-checked against NumberOfSteps.
            ZoomStep = zoomStep;
        }

        #endregion                                                            Constructors


        #region Implementation of ICaptureParameter

        /// <summary>
        /// Represents the <code>CaptureParameterType.CaptureParameterVideoDigitalZoom</code>
        /// </summary>
        public CaptureParameterType Type
        {
            get { return CaptureParameterType.CaptureParameterVideoDigitalZoom; }
        }

        #endregion
        #region Implementation

        /// <summary>
        /// <see cref="ICaptureParameterVideoDigitalZoom.NumberOfSteps"/>
        /// </summary>
        public int NumberOfSteps
        {
            // Also the highest valid step, since steps count from 1.
            get { return m_Magnifications.Length; }
        }

        /// <summary>
        /// <see cref="ICaptureParameterVideoDigitalZoom.ZoomStep"/>
        /// </summary>
        public int ZoomStep { get; set; }
        
        /// <summary>
        /// <see cref="ICaptureParameterVideoDigitalZoom.GetMagnification"/>
        /// </summary>
        /// <param name="zoomStep">current zoom step.</param>
        /// <returns>The magnification of the zoom step.</returns>
        public double GetMagnification(int zoomStep)
        {
            // Steps are 1-based: with magnifications {1.0, 2.0}, step 2 returns 2.0. Step 0 or
            // above Length throws IndexOutOfRangeException.
            return m_Magnifications[zoomStep - 1];
        }
        #endregion  
    }
}
