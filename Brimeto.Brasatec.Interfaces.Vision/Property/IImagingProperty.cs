using Brimeto.Brasatec.Interfaces.Vision.CaptureParameter;
using Brimeto.Brasatec.Interfaces.Vision.Image;
using System;
using System.Linq;

namespace Brimeto.Brasatec.Interfaces.Vision.Property
{
    public interface IImagingProperty
    {
        ImagingPropertyType ImagingPropertyType { get; }
    }
}
