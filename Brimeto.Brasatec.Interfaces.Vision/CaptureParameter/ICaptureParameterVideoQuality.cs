using Brimeto.Brasatec.Interfaces.Vision;
using System;

namespace Brimeto.Brasatec.Interfaces.Vision.CaptureParameter
{
    public interface ICaptureParameterVideoQuality : ICaptureParameter
    {
        double Quality { get; set; }
    }
}
