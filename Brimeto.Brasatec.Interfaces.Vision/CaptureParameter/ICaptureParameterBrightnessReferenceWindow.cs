using Brimeto.Brasatec.Interfaces.Vision;

namespace Brimeto.Brasatec.Interfaces.Vision.CaptureParameter
{
    public interface ICaptureParameterBrightnessReferenceWindow : IGeneralCaptureParameter
    {
        double NormalizedCenterColumn { get; set; }

        double NormalizedCenterRow { get; set; }

        double NormalizedWindowSize { get; set; }
    }
}
