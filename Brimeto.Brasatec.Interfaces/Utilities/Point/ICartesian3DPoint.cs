namespace Brimeto.Brasatec.Interfaces.Utilities.Point
{
    public interface ICartesian3DPoint : I3DPoint
    {
        double X { get; }

        double Y { get; }

        double Z { get; }
    }
}
