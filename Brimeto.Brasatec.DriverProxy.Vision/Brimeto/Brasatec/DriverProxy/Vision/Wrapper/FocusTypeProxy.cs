using System;
using Brimeto.Brasatec.DriverCommon;

namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper
{
    /// <summary>
    /// Specifies the Focus Type of the Camera Feature.
    /// </summary>
    public enum FocusTypeProxy
    {
        /// <summary>
        /// The Focus of the Vision Camera should be set in Automatic mode.
        /// </summary>
        FT_Automatic,
        /// <summary>
        /// The Focus of the Vision Camera should be set to Distance mode.
        /// </summary>
        FT_Distance
    }
}
