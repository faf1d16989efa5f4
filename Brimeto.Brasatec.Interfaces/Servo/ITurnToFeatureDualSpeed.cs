namespace Brimeto.Brasatec.Interfaces.Servo
{
    public interface ITurnToFeatureDualSpeed : ITurnToFeature
    {
        double HorizontalAngleSpeed { get; set; }

        double MaximumSpeed { get; }

        double VerticalAngleSpeed { get; set; }
    }
}
