namespace Alrinor.Sdk.Common.Public.Enums
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// Enum containing battery status details.
    /// </summary>
    [ComVisible(true)]
    public enum BatteryStatusEnum
    {
        /// <summary>
        /// Values rise with charge level, so larger numbers mean more charge.
        /// </summary>
        OverMaximum = 6,

        Full = 5,

        ThreeQuarters = 4,

        Half = 3,

        Quarter = 2,

        AlmostEmpty = 1,

        /// <summary>
        /// Zero is the lowest real reading; Unspecified uses a negative sentinel instead.
        /// </summary>
        BelowLowerVoltageLimit = 0,

        /// <summary> Any directive or active functionality failed. </summary>
        Unspecified = -9999
    }
}
