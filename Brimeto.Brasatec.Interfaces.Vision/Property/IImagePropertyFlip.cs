using Brimeto.Brasatec.Interfaces.Vision.Image;
using System;

namespace Brimeto.Brasatec.Interfaces.Vision.Property
{
    public interface IImagePropertyFlip : Brimeto.Brasatec.Interfaces.Vision.Property.IImagingProperty
    {
        FlipType FlipType { get; }
    }
}
