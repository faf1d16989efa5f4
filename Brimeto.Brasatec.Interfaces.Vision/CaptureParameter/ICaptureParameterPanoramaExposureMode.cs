using Brimeto.Brasatec.Interfaces.Vision;
using Brimeto.Brasatec.Interfaces.Vision.Panorama;
using System;
using System.Collections.Generic;
using System.Linq;

namespace Brimeto.Brasatec.Interfaces.Vision.CaptureParameter
{
    public interface ICaptureParameterPanoramaExposureMode : ICaptureParameter
    {
        PanoramaExposureMode ExposureMode { get; set; }

        bool IsSupported(PanoramaExposureMode exposureMode);

        IEnumerable<PanoramaExposureMode> ListSupportedExposureModes();
    }
}
