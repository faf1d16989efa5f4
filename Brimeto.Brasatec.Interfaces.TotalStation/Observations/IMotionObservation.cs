namespace Brimeto.Brasatec.Interfaces.TotalStation.Observations
{
    public interface IMotionObservation : IObservation
    {
        double Confidence { get; }

        double Orientation { get; }

        double X { get; }

        double Y { get; }

        double Z { get; }
    }
}
