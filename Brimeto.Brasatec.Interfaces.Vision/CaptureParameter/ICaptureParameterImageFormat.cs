using Brimeto.Brasatec.Interfaces.Vision;
using Brimeto.Brasatec.Interfaces.Vision.Image;
using System;
using System.Collections.Generic;
using System.Linq;

namespace Brimeto.Brasatec.Interfaces.Vision.CaptureParameter
{
    public interface ICaptureParameterImageFormat : ICaptureParameter
    {
        IImageFormat ImageFormat { get; set; }

        IImageFormat CreateImageFormat(ImageFormatType type);

        bool IsSupported(ImageFormatType imageFormatType);

        IEnumerable<ImageFormatType> ListSupportedImageFormatTypes();
    }
}
