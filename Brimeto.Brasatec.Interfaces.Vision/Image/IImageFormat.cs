using System;

namespace Brimeto.Brasatec.Interfaces.Vision.Image
{
    public interface IImageFormat
    {
        ImageFormatType FormatType { get; }
    }
}
