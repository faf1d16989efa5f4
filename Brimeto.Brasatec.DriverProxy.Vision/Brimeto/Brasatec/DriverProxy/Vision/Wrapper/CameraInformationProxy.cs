using Brimeto.Brasatec.DriverCommon;

namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper
{
    /// <summary>
    /// Specifies which camera of the instrument is used.
    /// </summary>
    public enum CameraInformationProxy
    {
        /// <summary>
        /// The default camera.
        /// </summary>
        CI_Default,
        /// <summary>
        /// The tele camera.
        /// </summary>
        CI_Tele,
        /// <summary>
        /// The measurement camera.
        /// </summary>
        CI_Measure,
        /// <summary>
        /// The overview camera.
        /// </summary>
        CI_Overview,
        /// <summary>
        /// The plummet camera.
        /// </summary>
        CI_Plummet,
        /// <summary>
        /// The laser camera.
        /// </summary>
        CI_Laser
    }
}
