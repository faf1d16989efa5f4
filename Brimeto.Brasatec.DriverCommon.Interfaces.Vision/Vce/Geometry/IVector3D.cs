/*
 * Exposes read-only X, Y and Z components for the static vector helpers.
 */
namespace Brimeto.Vce.Geometry
{
    public interface IVector3D
    {
        double X { get; }
        double Y { get; }
        double Z { get; }
    }
}
