namespace Brimeto.Brasatec.Interfaces.Joystick
{
    public enum DirectionPreset
    {
        Down = 0,
        DownLeft = 1,
        DownRight = 2,
        Left = 3,
        Right = 4,
        Up = 5,
        UpLeft = 6,
        UpRight = 7,
    }
}
