namespace Brimeto.Core.Supervisor
{
    /// <summary>
    /// The values are plain numbers, not bit flags, even though the battery modes are laid on top
    /// of a state pattern.
    /// </summary>
    internal enum LedPatternType : uint
    {
        None = 0x00000000,
        StateOff = 0x00000001,
        StateBoot = 0x00000002,
        StateConfigure = 0x00000003,
        StatePowerSave = 0x00000004,
        StateRun = 0x00000005,
        StateService = 0x00000006,
        StateUpdate = 0x00000007,
        StateIdle = 0x00000008,

        /// <summary>
        /// Radio blinks start at 0x32, actions at 0x64 and battery modes at 0x96, so each group
        /// occupies its own numeric band.
        /// </summary>
        RadioCirronetBlink = 0x00000032, // repeated here in order to be applicable both as state and action pattern
        RadioWifiBlink = 0x00000033,
        ActionChangeRadio = 0x00000064, // alternating radio colors in case device is currently connected to XNP
        ActionShuttingDown = 0x00000065, // alternating red-white (used in conjunction with StateOff)
        ModeBatteryWarning = 0x00000096, // setup in addition to state pattern in case of low battery capacity
        ModeBatteryCritical = 0x00000097, // setup in addition to state pattern in case of critical battery capacity
    }
}
