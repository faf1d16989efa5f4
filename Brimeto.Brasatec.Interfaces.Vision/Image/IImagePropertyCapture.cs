using Brimeto.Brasatec.Interfaces.Vision.Property;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.InteropServices;

namespace Brimeto.Brasatec.Interfaces.Vision.Image
{
    public interface IImagePropertyCapture
    {
        CaptureType CaptureType { get; }

        DateTime TimeStamp { get; }

        IImagingProperty GetProperty(ImagingPropertyType type);

        TCameraImageProperty GetProperty<TCameraImageProperty>(ImagingPropertyType<TCameraImageProperty> type) where TCameraImageProperty : class, IImagingProperty;

        bool HasProperty(ImagingPropertyType type);

        bool HasProperty<TCameraImageProperty>(ImagingPropertyType<TCameraImageProperty> type) where TCameraImageProperty : IImagingProperty;
    }
}
