using Brimeto.Brasatec.Interfaces.Vision.Camera;
using Brimeto.Brasatec.Interfaces.Vision.CaptureParameter;
using System.Collections.Generic;

namespace Brimeto.Brasatec.Interfaces.Vision.Camera
{
    public interface ICameraFeature
    {
        CameraFeatureType FeatureType { get; }

        ICaptureParameter CreateCaptureParameter(CaptureParameterType type);

        bool IsSupported(CaptureParameterType captureParameterType);

        IEnumerable<CaptureParameterType> ListSupportedCaptureParameterTypes();
    }
}
