using System;

namespace Brimeto.Brasatec.Interfaces.Vision.Property
{
    public interface IImagePropertyExtrinsicTelescopeRelativeToInstrument : Brimeto.Brasatec.Interfaces.Vision.Property.IImagingProperty
    {
        double PositionX { get; }

        double PositionY { get; }

        double PositionZ { get; }

        double RotationX { get; }

        double RotationY { get; }

        double RotationZ { get; }

        double Trunnion { get; }
    }
}
