using Brimeto.Brasatec.Interfaces.Vision;
using Brimeto.Brasatec.Interfaces.Vision.Video;
using System;
using System.Collections.Generic;
using System.Linq;

namespace Brimeto.Brasatec.Interfaces.Vision.CaptureParameter
{
    public interface ICaptureParameterFrameRateMaximum : ICaptureParameter
    {
        FrameRate FrameRateMaximum { get; set; }

        bool IsSupported(FrameRate frameRate);

        IEnumerable<FrameRate> ListSupportedFrameRates();
    }
}
