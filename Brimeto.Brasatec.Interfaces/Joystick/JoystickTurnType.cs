namespace Brimeto.Brasatec.Interfaces.Joystick
{
    public enum JoystickTurnType
    {
        HardcodedDirection = 0,
        Preset = 1,
        PresetDirection = 2,
        Variable = 3,
        VariableDirection = 4,
    }
}
