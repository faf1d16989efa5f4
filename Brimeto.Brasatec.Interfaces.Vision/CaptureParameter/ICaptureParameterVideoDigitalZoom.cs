using Brimeto.Brasatec.Interfaces.Vision;

namespace Brimeto.Brasatec.Interfaces.Vision.CaptureParameter
{
    public interface ICaptureParameterVideoDigitalZoom : ICaptureParameter
    {
        int NumberOfSteps { get; }

        int ZoomStep { get; set; }

        double GetMagnification(int zoomStep);
    }
}
