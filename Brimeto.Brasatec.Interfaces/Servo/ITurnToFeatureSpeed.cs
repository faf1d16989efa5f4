namespace Brimeto.Brasatec.Interfaces.Servo
{
    public interface ITurnToFeatureSpeed : ITurnToFeature
    {
        double MaximumSpeed { get; }

        double Speed { get; set; }
    }
}
