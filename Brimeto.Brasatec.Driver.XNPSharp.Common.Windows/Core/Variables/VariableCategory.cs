/*
 * Ushort category bits, one per member from 0x0001 to 0x0080, so categories combine by OR, and
 * without Flags a combined value such as 0x0009 prints as 9.
 */
namespace Brimeto.Core.Variables
{
    /// <summary>
    /// Variables
    /// </summary>
    internal enum VariableCategory : ushort
    {
        None                    = 0x0000,
        FactoryCalibration      = 0x0001,
        FactoryConfiguration    = 0x0002,
        OperationalStatus       = 0x0004,
        UserCalibration         = 0x0008,
        UserConfiguration       = 0x0010,
        Test                    = 0x0020,
        Constant                = 0x0040,
        Connectivity            = 0x0080,
        /// <summary>
        /// All is 0xFFFF, which also sets bits above 0x0080 that no member names.
        /// </summary>
        All                     = 0xFFFF
    }
}
