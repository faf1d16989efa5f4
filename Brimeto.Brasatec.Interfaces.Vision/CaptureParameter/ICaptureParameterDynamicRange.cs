using Brimeto.Brasatec.Interfaces.Vision;
using System;

namespace Brimeto.Brasatec.Interfaces.Vision.CaptureParameter
{
    public interface ICaptureParameterDynamicRange : IImageCaptureParameter
    {
        DynamicRange DynamicRange { get; set; }
    }
}
