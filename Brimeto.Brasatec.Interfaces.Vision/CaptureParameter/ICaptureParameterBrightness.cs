using Brimeto.Brasatec.Interfaces.Vision;

namespace Brimeto.Brasatec.Interfaces.Vision.CaptureParameter
{
    public interface ICaptureParameterBrightness : IGeneralCaptureParameter
    {
        int Brightness { get; set; }

        int MaxBrightness { get; }

        int MinBrightness { get; }
    }
}
