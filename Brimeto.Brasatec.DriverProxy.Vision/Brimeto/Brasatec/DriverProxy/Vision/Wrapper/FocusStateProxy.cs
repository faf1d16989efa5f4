using Brimeto.Brasatec.DriverCommon;

namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper
{
    /// <summary>
    /// Specifies the Focus state of the Camera Feature.
    /// </summary>
    public enum FocusStateProxy
    {
        /// <summary>
        /// The Camera is Idle and is not in focusing state.
        /// </summary>
        FS_Idle,
        /// <summary>
        /// The Camera is in Focusing state.
        /// </summary>
        FS_Focusing
    }
}
