namespace Brimeto.Brasatec.Interfaces.Servo
{
    public interface ITurnToFeatureServoFocus : ITurnToFeature
    {
        double SlopeDistance { get; set; }
    }
}
