namespace Brimeto.Brasatec.Interfaces.Servo
{
    public enum TurnToFeatureType
    {
        DualSpeed = 0,
        ServoFocus = 1,
        Speed = 2,
    }
}
