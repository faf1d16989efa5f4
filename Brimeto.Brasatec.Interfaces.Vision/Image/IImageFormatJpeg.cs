using System;
using System.Runtime.InteropServices;

namespace Brimeto.Brasatec.Interfaces.Vision.Image
{
    public interface IImageFormatJpeg : IImageFormat
    {
        double Quality { get; set; }
    }
}
