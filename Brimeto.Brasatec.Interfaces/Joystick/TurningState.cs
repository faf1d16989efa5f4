namespace Brimeto.Brasatec.Interfaces.Joystick
{
    public enum TurningState
    {
        NotSupported = 0,
        NotTurning = 1,
        Ready = 2,
        Starting = 3,
        Stopped = 4,
        Stopping = 5,
        Turning = 6,
    }
}
