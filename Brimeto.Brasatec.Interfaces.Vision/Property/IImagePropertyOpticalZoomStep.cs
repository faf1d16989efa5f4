using System;

namespace Brimeto.Brasatec.Interfaces.Vision.Property
{
    public interface IImagePropertyOpticalZoomStep : Brimeto.Brasatec.Interfaces.Vision.Property.IImagingProperty
    {
        int ZoomStep { get; }
    }
}
