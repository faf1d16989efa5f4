using Brimeto.Brasatec.Interfaces.Vision.Property;
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;

namespace Brimeto.Brasatec.Interfaces.Vision.Image
{
    public interface IImageCapture : IImagePropertyCapture, ICapture
    {
        ImageFormatType Format { get; }

        int Height { get; }

        System.IO.Stream Stream { get; }

        int Width { get; }
    }
}
