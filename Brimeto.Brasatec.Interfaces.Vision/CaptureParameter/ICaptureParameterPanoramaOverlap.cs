using Brimeto.Brasatec.Interfaces.Vision;
using System;

namespace Brimeto.Brasatec.Interfaces.Vision.CaptureParameter
{
    public interface ICaptureParameterPanoramaOverlap : ICaptureParameter
    {
        int Overlap { get; set; }

        int OverlapMaximum { get; }

        int OverlapMinimum { get; }
    }
}
