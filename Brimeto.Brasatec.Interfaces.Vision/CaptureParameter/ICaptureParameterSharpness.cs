using Brimeto.Brasatec.Interfaces.Vision;
using System;

namespace Brimeto.Brasatec.Interfaces.Vision.CaptureParameter
{
    public interface ICaptureParameterSharpness : ICaptureParameter
    {
        int MaxSharpnessValue { get; }

        int SharpnessModifier { get; set; }
    }
}
