using Brimeto.Brasatec.DriverCommon;

namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper
{
    /// <summary>
    /// Specifies the Dynamic range type that can be used for Panoramic and non-Panoramic imaging.
    /// </summary>
    public enum DynamicRangeProxy
    {
        /// <summary>
        /// Low dynamic range.
        /// </summary>
        DR_LOW,
        /// <summary>
        /// High dynamic range.
        /// </summary>
        DR_HIGH
    }
}
