using Brimeto.Brasatec.Interfaces.Vision;
using Brimeto.Brasatec.Interfaces.Vision.Panorama;
using System;
using System.Collections.Generic;
using System.Linq;

namespace Brimeto.Brasatec.Interfaces.Vision.CaptureParameter
{
    public interface ICaptureParameterPanoramaResolution : ICaptureParameter
    {
        PanoramaResolution Resolution { get; set; }

        bool IsSupported(PanoramaResolution resolution);

        IEnumerable<PanoramaResolution> ListSupportedResolutions();
    }
}
