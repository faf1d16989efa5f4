/*
 * Byte state ids where no member uses 0x05 or 0x08, and Idle stands apart at 0xFE.
 */
namespace Brimeto.Core.Supervisor
{
    /// <summary>
    /// States
    /// </summary>
    internal enum StateId : byte
    {
        None                = 0x00,
        Off                 = 0x01,
        Boot                = 0x02,
        Configure           = 0x03,
        PowerSave           = 0x04,
        /// <summary>
        /// Run, Service and Update have the same numbers as in DevicePowerState.
        /// </summary>
        Run                 = 0x06,
        Service             = 0x07,
        Update              = 0x09,
        Idle                = 0xFE
    }
}
