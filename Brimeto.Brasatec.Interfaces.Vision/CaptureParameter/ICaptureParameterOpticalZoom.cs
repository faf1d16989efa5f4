using Brimeto.Brasatec.Interfaces.Vision;

namespace Brimeto.Brasatec.Interfaces.Vision.CaptureParameter
{
    public interface ICaptureParameterOpticalZoom : ICaptureParameter
    {
        int NumberOfSteps { get; }

        int ZoomStep { get; set; }

        double GetMagnification(int zoomStep);
    }
}
