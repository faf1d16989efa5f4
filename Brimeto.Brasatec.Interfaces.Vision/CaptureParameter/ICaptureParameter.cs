using Brimeto.Brasatec.Interfaces.Vision.Image;
using Brimeto.Brasatec.Interfaces.Vision.Property;
using System;
using System.Linq;

namespace Brimeto.Brasatec.Interfaces.Vision.CaptureParameter
{
    public interface ICaptureParameter
    {
        Brimeto.Brasatec.Interfaces.Vision.CaptureParameter.CaptureParameterType Type { get; }
    }
}
