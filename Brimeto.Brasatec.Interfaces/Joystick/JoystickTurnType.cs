namespace Brimeto.Brasatec.Interfaces.Joystick
{
    /// <summary>
    /// Kind of a joystick turn: a preset direction and speed, or variable speeds. Callers spell
    /// each kind in more than one way; each spelling has the value of the kind it stands for.
    /// </summary>
    public enum JoystickTurnType
    {
        PresetDirection = 0,
        Preset = PresetDirection,
        HardcodedDirection = PresetDirection,
        VariableDirection = 1,
        Variable = VariableDirection,
    }
}
