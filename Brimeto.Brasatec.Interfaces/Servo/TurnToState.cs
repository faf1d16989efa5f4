namespace Brimeto.Brasatec.Interfaces.Servo
{
    public enum TurnToState
    {
        AtRest = 0,
        Finished = 1,
        Idle = 2,
        Running = 3,
        Turning = 4,
        Unknown = 5,
    }
}
