using System;

namespace Brimeto.Brasatec.Interfaces.Joystick
{
    public interface IJoystickTurnVariableDirection : IJoystickTurn
    {
        double HorizontalSpeed { get; set; }

        double MaximumSpeed { get; }

        double VerticalSpeed { get; set; }
    }
}
