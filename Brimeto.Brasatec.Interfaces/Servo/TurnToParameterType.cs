namespace Brimeto.Brasatec.Interfaces.Servo
{
    public enum TurnToParameterType
    {
        Angle = 0,
        HorizontalAngle = 1,
        VerticalAngle = 2,

        // Other spellings callers use; each has the value of the member it stands for.
        ByAngle = Angle,
    }
}
