namespace Brimeto.Brasatec.Interfaces.TotalStation.Corrections
{
    public interface ICollimationError
    {
        double HorizontalAngle { get; }

        double VerticalAngle { get; }
    }
}
