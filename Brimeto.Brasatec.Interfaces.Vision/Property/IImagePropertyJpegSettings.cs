using System;

namespace Brimeto.Brasatec.Interfaces.Vision.Property
{
    public interface IImagePropertyJpegSettings : Brimeto.Brasatec.Interfaces.Vision.Property.IImagingProperty
    {
        double Quality { get; }
    }
}
