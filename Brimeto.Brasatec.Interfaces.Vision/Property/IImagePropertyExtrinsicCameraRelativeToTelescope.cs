using System;

namespace Brimeto.Brasatec.Interfaces.Vision.Property
{
    public interface IImagePropertyExtrinsicCameraRelativeToTelescope : Brimeto.Brasatec.Interfaces.Vision.Property.IImagingProperty
    {
        double CameraPositionX { get; }

        double CameraPositionY { get; }

        double CameraPositionZ { get; }

        double CameraRotationX { get; }

        double CameraRotationY { get; }

        double CameraRotationZ { get; }

        double HorizontalTrackerOffset { get; }

        double VerticalTrackerOffset { get; }
    }
}
