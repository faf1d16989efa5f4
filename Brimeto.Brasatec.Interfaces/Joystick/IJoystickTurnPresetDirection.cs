using System;

namespace Brimeto.Brasatec.Interfaces.Joystick
{
    public interface IJoystickTurnPresetDirection : IJoystickTurn
    {
        double MaximumSpeed { get; }

        DirectionPreset Preset { get; set; }

        double Speed { get; set; }
    }
}
