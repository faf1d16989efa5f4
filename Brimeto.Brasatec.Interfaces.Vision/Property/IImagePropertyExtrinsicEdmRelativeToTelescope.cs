using System;

namespace Brimeto.Brasatec.Interfaces.Vision.Property
{
    public interface IImagePropertyExtrinsicEdmRelativeToTelescope : Brimeto.Brasatec.Interfaces.Vision.Property.IImagingProperty
    {
        double EdmPositionX { get; }

        double EdmPositionY { get; }

        double EdmPositionZ { get; }

        double EdmRotationX { get; }

        double EdmRotationY { get; }

        double EdmRotationZ { get; }
    }
}
