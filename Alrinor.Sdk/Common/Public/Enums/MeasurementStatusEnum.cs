namespace Alrinor.Sdk.Common.Public.Enums
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// Enum containing the different comparison values.
    /// </summary>
    [ComVisible(true)]
    public enum MeasurementStatusEnum
    {
        /// <summary>
        /// Comparison OK, no further check necessary.
        /// </summary>
        UpToDate = 0,

        /// <summary>
        /// Comparison fails, same measurements already inserted.
        /// </summary>
        IsIdentical = 1,

        /// <summary>
        /// This measurement cannot be saved.
        /// </summary>
        /// <remarks>
        /// Remark:Will not be checked further on
        /// </remarks>
        CannotBeMeasured = 2,

        /// <summary>
        /// Comparison fails but has been redetermined.
        /// </summary>
        Redetermined = 3,

        /// <summary>
        /// Possible duplicate, please check additionally.
        /// </summary>
        NotDetermined = 4,

        /// <summary>
        /// This measurement is deactivated and therefore not checked.
        /// </summary>
        Deactivated = 5,

        /// <summary>
        /// This measurement is unstabled and therefore not checked.
        /// </summary>
        Unstabled = 6,

        /// <summary>
        /// A new measurement and will not be checked.
        /// </summary>
        Undefined = -9999
    }
}
