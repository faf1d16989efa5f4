namespace Brimeto.Brasatec.Interfaces.Display
{
    public enum ButtonType
    {
        Down = 0,
        Enter = 1,
        Side = 2,
        Twist = 3,
        Up = 4,
    }
}
