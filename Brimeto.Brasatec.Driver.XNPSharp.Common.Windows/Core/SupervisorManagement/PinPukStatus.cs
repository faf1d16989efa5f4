namespace Brimeto.Core.SupervisorManagement
{
    /// <summary>
    /// Locked states (0x04 and 0x05) are higher than every state that allows access.
    /// </summary>
    internal enum PinPukStatus : byte
    {
        Invalid  = 0x00,       // Internal error or PIN/PUK field of configuration is not written yet (when first time after TPS update)
        ServiceUnlocked = 0x01,       // PIN/PUK code lock is removed by service tool
        Disabled = 0x02,       // PIN/PUK code lock is not enabled
        Unlocked = 0x03,       // PIN/PUK code lock is not active (after power off), client has unlocked lock with valid PIN/PUK instead
        PinLocked  = 0x04,       // remove client's PIN/PUK functionality disabled (after third consecutive false PIN code from client)
        PukLocked    = 0x05,       // remove client's PUK functionality disabled (after third consecutive false PUK code from client)
    }
}
