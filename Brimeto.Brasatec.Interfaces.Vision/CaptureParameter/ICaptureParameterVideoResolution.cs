using Brimeto.Brasatec.Interfaces.Vision;
using Brimeto.Brasatec.Interfaces.Vision.Image;
using System.Collections.Generic;
using System.Linq;

namespace Brimeto.Brasatec.Interfaces.Vision.CaptureParameter
{
    public interface ICaptureParameterVideoResolution : ICaptureParameter
    {
        Resolution Resolution { get; set; }

        bool IsSupported(Resolution videoResolution);

        IEnumerable<Resolution> ListSupportedResolutions();
    }
}
